' Handles the bottom function-key buttons, the toolbar and menu items, and the search box of the
' KABKA111 form, and exports the grid KAANZ to a spreadsheet file, a PDF file or both. Many
' toolbar and menu entries only forward through PerformClick to one handler (F12 for delete,
' tsm_NORM for the layout reset, B_Excel for export), so each action's logic sits in one place.
' Shared form state steers the flow: ebene decides whether F7 steps back a level or closes the
' form, StartMerker blocks several handlers while it is True, and DollarStatus is reset to 0
' before each ASK dialog and read after it. Every dialog is built by writing keyed entries into
' ASKText, with T0–T5 holding message text and B0–B5 labels such as OK, Ja or Nein, before ASK is
' called. The font-size menu items form an exclusive group, and choosing a new size calls
' L_HOLE_KA.
Imports System.IO
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABKA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Buttons unten"
    ''' <summary>
    ''' Flashes the button by setting F7Farbe, forcing a repaint and pausing 100 ms before restoring
    ''' F7_FARBE_H. When ebene is 2, it returns to level 1, calls L_SCHALTEN, redisplays the record
    ''' in NUMMER through L_ANZ and clears DollarStatus. At any other level it closes the form.
    ''' </summary>
    Private Sub F7_Click(sender As System.Object, e As System.EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe : Me.Refresh() : System.Threading.Thread.Sleep(100) : F7.BackColor = F7_FARBE_H
        If (ebene = 2) Then
            ebene = 1 : L_SCHALTEN() : L_ANZ(CStr(NUMMER.Value)) : DollarStatus = 0 : NUMMER.Focus()
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same flash as F7, but L_SPEICHERN runs before the colour is restored, so the button keeps
    ''' the pressed colour while saving. Afterwards the form always goes to level 1, whatever level
    ''' it was on.
    ''' </summary>
    Private Sub F8_Click(sender As System.Object, e As System.EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe : Me.Refresh() : System.Threading.Thread.Sleep(100) : L_SPEICHERN() : F8.BackColor = F8_FARBE_H
        ebene = 1 : L_SCHALTEN() : NUMMER.Focus()
    End Sub
#End Region

#Region "Toolstrip"
    Private Sub tsm_ENDE_Click(sender As System.Object, e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As System.Object, e As System.EventArgs) Handles tsb_CALC.Click
        Call RECHNER()
    End Sub


    Private Sub tsbHardCopy_Click(sender As System.Object, e As System.EventArgs) Handles tsbHardCopy.Click
        Call HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Forwarding to F12 lets the toolbar button and the F12 key share the single L_LOESCHEN path.
    ''' </summary>
    Private Sub tsb_LOESCHEN_Click(sender As System.Object, e As System.EventArgs) Handles tsb_LOESCHEN.Click
        F12.PerformClick()
    End Sub

    Private Sub tsb_NORM_Click(sender As System.Object, e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Puts the window back to a fixed layout: top-left corner, 1280×710 pixels, splitter at 305.
    ''' It does nothing while StartMerker is True.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As System.Object, e As System.EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then Exit Sub

        X_POS = 0
        Y_POS = 0
        Me.Width = 1280
        Me.Height = 710

        SPLITTER_VER.SplitterDistance = 305
        ' WindowState is set to Normal before SetDesktopBounds so that the bounds apply to the
        ' visible window and not only to a maximized form's restore size.
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        Call L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' Shows the form's current screen position in the status bar on every move, for example "X=0
    ''' Y=0" right after the tsm_NORM reset.
    ''' </summary>
    Private Sub KABKA111_LocationChanged(sender As Object, e As System.EventArgs) Handles Me.LocationChanged
        Dim xpos As Integer
        Dim ypos As Integer
        xpos = Me.Location.X
        ypos = Me.Location.Y

        Me.iBS_SetStatusText("X=" & xpos & " Y=" & ypos)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Passes UltraGridAction value 2 to the grid with the shift and ctrl flags both False; F6
    ''' below does the same with value 1.
    ''' </summary>
    Private Sub F5_Click(sender As System.Object, e As System.EventArgs) Handles F5.Click
        Call KAANZ.PerformAction(CType(2, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
    End Sub

    Private Sub F6_Click(sender As System.Object, e As System.EventArgs) Handles F6.Click
        Call KAANZ.PerformAction(CType(1, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
    End Sub

    Private Sub F12_Click(sender As System.Object, e As System.EventArgs) Handles F12.Click
        Call L_LOESCHEN()
    End Sub
    ''' <summary>
    ''' CB_EUR and CB_STD are kept as an opposite pair. Changing one sets the other, whose handler
    ''' then writes a value this box already holds, so no further change event fires. After either
    ''' change exactly one box is checked.
    ''' </summary>
    Private Sub CB_EUR_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_EUR.CheckedChanged
        If CB_EUR.Checked = True Then
            CB_STD.Checked = False
        Else
            CB_STD.Checked = True
        End If
    End Sub

    Private Sub CB_STD_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_STD.CheckedChanged
        If CB_STD.Checked = True Then
            CB_EUR.Checked = False
        Else
            CB_EUR.Checked = True

        End If
    End Sub

    ''' <summary>
    ''' Only shows a one-button notice. Nothing else happens when this toolbar button is used.
    ''' </summary>
    Private Sub tsbNeu_Click(sender As System.Object, e As System.EventArgs) Handles tsb_Neu.Click
        ASKText = ""
        PutItemID(ASKText, "T0", "Diese Funktion ist momentan deaktiviert!")
        PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater")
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
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        Call ASK()

    End Sub
#End Region

#Region "Schriftgrad"
    ''' <summary>
    ''' Font-size items act like radio buttons. If the item reads unchecked when clicked (the
    ''' current size was clicked again), it is checked again and the handler leaves without calling
    ''' L_HOLE_KA. Otherwise the other four sizes are cleared and L_HOLE_KA runs. Reopening
    ''' tsm_OPTIONEN and tsm_GRAD keeps the menu open in both cases.
    ''' </summary>
    Private Sub tsm_08_Click(sender As System.Object, e As System.EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = True Then
            'Nix
        Else
            tsm_08.Checked = True : tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        ' L_HOLE_KA runs only once the other sizes are cleared, so exactly one size item is
        ' checked when it is called.
        Call L_HOLE_KA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08, with tsm_09 as the item that stays checked.
    ''' </summary>
    Private Sub tsm_09_Click(sender As System.Object, e As System.EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = True Then
            'Nix
        Else
            tsm_09.Checked = True : tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        Call L_HOLE_KA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_10_Click(sender As System.Object, e As System.EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = True Then
            'Nix
        Else
            tsm_10.Checked = True : tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        Call L_HOLE_KA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_11_Click(sender As System.Object, e As System.EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = True Then
            'Nix
        Else
            tsm_11.Checked = True : tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        Call L_HOLE_KA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_12_Click(sender As System.Object, e As System.EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = True Then
            'Nix
        Else
            tsm_12.Checked = True : tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        Call L_HOLE_KA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
#End Region

    ''' <summary>
    ''' Updates the export entry's caption to match the chosen formats each time the pointer enters
    ''' the functions menu. If neither format is checked, the caption keeps its previous text.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As System.Object, e As System.EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

#Region "EDITOR Einfärben und Suchen"
    ''' <summary>
    ''' Adds the search text to the SUEIN dropdown history if it is not already listed, then calls
    ''' L_HOLE_KA. Nothing happens while StartMerker is True.
    ''' </summary>
    Private Sub B_SUCH_Click(sender As System.Object, e As System.EventArgs) Handles B_SUCH.Click
        If StartMerker = True Then Exit Sub

        Dim Suchtext As String
        Suchtext = CStr(SUEIN.Value)

        Dim MeldeGefunden As Boolean = False

        ' Linear scan using exact, case-sensitive string equality; entries differing only in case
        ' are added as separate items.
        For i As Integer = 0 To SUEIN.Items.Count - 1
            Dim x As String = SUEIN.Items.All(i).ToString
            If x = Suchtext Then
                MeldeGefunden = True
                Exit For
            End If
        Next i
        If MeldeGefunden = False Then
            SUEIN.Items.Add(Suchtext)
        End If

        StartMerker = False


        Call L_HOLE_KA()

        ' When live search is on and text is present, focus returns to SUEIN with the caret at the
        ' end, so the user can keep typing after each search.
        If SUEIN.Value <> "" And SUEIN_AKTIV = True Then
            Me.SUEIN.Focus()
            Me.SUEIN.SelectionStart = Me.SUEIN.TextLength
        End If
        ' catch focus and keep it ...

    End Sub

    ''' <summary>
    ''' Live search runs only when SUEIN_AKTIV is True and the text is at least SUEIN_AB characters
    ''' long. With SUEIN_AB = 3, typing "ab" (length 2) exits early, while "abc" (length 3) triggers
    ''' B_SUCH.
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As System.Object, e As System.EventArgs) Handles SUEIN.TextChanged
        If SUEIN_AKTIV = False Then Exit Sub
        Dim L_x As Integer = Me.SUEIN.TextLength
        If SUEIN_AB > L_x Then Exit Sub

        B_SUCH.PerformClick()

        ' Focus and caret are set again after the search so that typing continues at the end of
        ' the text.
        Me.SUEIN.Focus()
        Me.SUEIN.SelectionStart = Me.SUEIN.TextLength

    End Sub
    ''' <summary>
    ''' Both branches force lower-case input; only the background differs, Wheat when live search is
    ''' on and WhiteSmoke when it is off.
    ''' </summary>
    Private Sub SUEIN_Enter(sender As System.Object, e As System.EventArgs) Handles SUEIN.Enter
        If SUEIN_AKTIV = True Then
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.Wheat
            SUEIN.CharacterCasing = CharacterCasing.Lower
        Else
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.WhiteSmoke
            SUEIN.CharacterCasing = CharacterCasing.Lower
        End If

    End Sub

    ''' <summary>
    ''' Only Enter does anything, starting the same search as the button; the navigation keys listed
    ''' here are matched and deliberately ignored.
    ''' </summary>
    Private Sub SUEIN_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Enter
                B_SUCH.PerformClick()
            Case Keys.End
        End Select

    End Sub

    ''' <summary>
    ''' Moving focus to B_SUCH when SUEIN is left means focus returns to the search field only
    ''' through the explicit Focus calls in the search handlers.
    ''' </summary>
    Private Sub SUEIN_Leave(sender As System.Object, e As System.EventArgs) Handles SUEIN.Leave
        B_SUCH.Focus()
    End Sub
#End Region

    ''' <summary>
    ''' The toolbar button, F11 and the menu entry all go through B_Excel, so the export logic
    ''' exists only once.
    ''' </summary>
    Private Sub tsb_380_Click(sender As System.Object, e As System.EventArgs) Handles tsb_380.Click
        B_Excel.PerformClick()
    End Sub

    Private Sub F11_Click(sender As System.Object, e As System.EventArgs) Handles F11.Click
        B_Excel.PerformClick()
    End Sub

    Private Sub tsm_EXCEL_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXCEL.Click
        B_Excel.PerformClick()
    End Sub


#Region "Excel-EXPORT"

    Private Sub B_Excel_Click(sender As System.Object, e As System.EventArgs) Handles B_Excel.Click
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

            Call ASK()
            Exit Sub
        End If


        Dim Pfad_Datei As String = TMPDIR & AppVar.BENUTZER
        Dim Pfad_Datei_XLS As String = ""
        Dim Pfad_Datei_PDF As String = ""


        Cursor.Current = Cursors.WaitCursor

        ' Black-and-white mode overwrites the foreground and background colour of every cell
        ' before exporting. L_HOLE_KA is called again at the end of the export when this mode is
        ' on.
        If tsm_SW.Checked = True Then
            For Each row As UltraGridRow In KAANZ.Rows
                For Each cell As UltraGridCell In row.Cells
                    cell.Appearance.ForeColor = Color.Black
                    cell.Appearance.BackColor = Color.White
                Next
            Next
        End If
        ' If neither format is selected, Excel is chosen, and that menu item stays checked
        ' afterwards.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If
        If tsm_EXART_EXCEL.Checked = True Then
            Pfad_Datei_XLS = Pfad_Datei & ".xls"

            ' An old file is deleted first. If deletion fails, the message is shown and the code
            ' still goes on to the export below.
            Try
                If File.Exists(Pfad_Datei_XLS) Then
                    File.Delete(Pfad_Datei_XLS)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & Pfad_Datei_XLS & "'kann nicht geöffnet werden!")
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

                Call ASK()
            End Try

            Try
                Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & Pfad_Datei_XLS & "]")
                Me.Refresh()

                ' Writes the grid to the .xls path and then starts excel.exe with that path as its
                ' argument. Any failure in either step goes to Fehlermeldung with the current
                ' stack trace, without the file-open message.
                UltraGridExcelExporter.Export(KAANZ, Pfad_Datei_XLS)
                System.Diagnostics.Process.Start("excel.exe", Pfad_Datei_XLS)

            Catch ex As Exception
                Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            End Try
        End If

        If tsm_EXART_PDF.Checked = True Then
            Pfad_Datei_PDF = Pfad_Datei & ".pdf"
            Try
                If File.Exists(Pfad_Datei_PDF) Then
                    File.Delete(Pfad_Datei_PDF)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & Pfad_Datei_PDF & "'kann nicht geöffnet werden!")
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

                Call ASK()
            End Try

            ' nichts_machen stays True for the whole PDF branch and is set back to False once it
            ' finishes.
            nichts_machen = True

            Me.iBS_SetStatusText("Export-->PDF aktiv...[-->" & Pfad_Datei_PDF & "]")
            Me.Refresh()

            Dim report As New Infragistics.Documents.Reports.Report.Report
            Dim mySection As Infragistics.Documents.Reports.Report.Section.ISection = report.AddSection()
            Dim pageNums As Infragistics.Documents.Reports.Report.Section.PageNumbering = mySection.PageNumbering

            ' [Page #] and [TotalPages] are placeholders that the Infragistics report replaces on
            ' each page. The footer also carries today's date, formatted by the current culture,
            ' and PROJEKT_ANZ.
            pageNums.Template = "Kostenarten - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & PROJEKT_ANZ

            pageNums.SkipFirst = False

            pageNums.Alignment.Vertical = CType(4, Infragistics.Documents.Reports.Report.Alignment)
            pageNums.Alignment.Horizontal = CType(0, Infragistics.Documents.Reports.Report.Alignment)

            ' Numbering starts at 1 and SkipFirst is False, so the first page also carries the
            ' footer.
            pageNums.First = 1

            Me.UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4

            ' tsm_QUER selects landscape; otherwise A4 portrait is used.
            If tsm_QUER.Checked = True Then

                Me.UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                Me.UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait

            End If
            ' The grid is rendered into the report section first; Publish below then writes the
            ' whole report to the PDF path.
            UltraGridDocumentExporter.Export(KAANZ, mySection)
            Try
                report.Publish(Pfad_Datei_PDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                Call PDF_Anzeige("A", Pfad_Datei_PDF)

                ' If WORD_Aufruf is set, the user is asked whether to open the PDF in Word.
                ' WINWORD.EXE is started only when DollarStatus comes back as 2.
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

                    Call ASK()
                    If DollarStatus = 2 Then
                        Try
                            ' The path is wrapped in Chr(34) quotes so that a path with spaces
                            ' reaches WINWORD.EXE as one argument.
                            If Pfad_Datei_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & Pfad_Datei_PDF & Chr(34))
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & Pfad_Datei_PDF & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

                        End Try
                    End If
                End If
            Catch ex As Exception
                ' If publishing or PDF_Anzeige throws, the file is opened directly in Acrobat
                ' Reader. If that fails too, a message names the configured PDFVIEWER, and the
                ' export ends as after a successful one.
                Try

                    System.Diagnostics.Process.Start("AcroRd32.exe", Pfad_Datei_PDF)

                    ' The Word question is repeated here unchanged, so the fallback viewer path
                    ' offers the same choice as a successful publish.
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
                        Call ASK()
                        If DollarStatus = 2 Then
                            Try
                                If Pfad_Datei_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & Pfad_Datei_PDF & Chr(34))
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & Pfad_Datei_PDF & ".pdf" & Chr(34))
                                End If
                            Catch ex1 As Exception
                                Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex1, False, "")
                            End Try
                        End If
                    End If

                Catch ex1 As Exception
                    ' Reached only when starting AcroRd32.exe itself fails. The message shows the
                    ' PDF path and the configured PDFVIEWER on separate lines.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & Pfad_Datei_PDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbNewLine & PDFVIEWER & vbNewLine & "eingestellt!")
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

                    Call ASK()
                End Try
            End Try

            nichts_machen = False
        End If

        ' Clears the status bar and restores the arrow cursor for every export. In black-and-white
        ' mode L_HOLE_KA is then called, the same call the font-size and search handlers make.
        Me.iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow
        If tsm_SW.Checked = True Then
            Call L_HOLE_KA()
        End If

    End Sub

    ''' <summary>
    ''' Reopening tsm_OPTIONEN and tsm_EXART keeps the format submenu open, so both PDF and Excel
    ''' can be ticked in one visit.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub


    ''' <summary>
    ''' Tooltips follow the menu check state. The menu is reopened at tsm_GRAD, the same way the
    ''' font-size items reopen it.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As System.Object, e As System.EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
#End Region


End Class
