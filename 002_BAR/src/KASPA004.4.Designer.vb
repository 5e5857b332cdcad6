Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports Infragistics.Documents.Reports
Imports System.Data.Odbc
Imports System.Threading.Thread
Imports GL

Partial Class KASPA004
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub


    Public Me_Text As String = "004 Positionsarten [11.11.2020]"


    Public AppVar As New AppVariable
    Public AppFarbe As New AppFarben
    '
    '
    Public OleDbSelectVereinbarungen As String
    Public OleDbSelectStatusaenderungen As String
    Public OleDbSelectLiegenschaft As String
    Public OleDbSelectEigentuemer As String

    Public cnnPGMDBIBS As New OdbcConnection
    Public cnnPGMKAIBS As New OdbcConnection

    Public letztesFeld As Boolean = False

    Public daKAVOR As New OdbcDataAdapter
    Public dtKAVOR As New DataTable
    Public daGLSL_UST As New OdbcDataAdapter
    Public dtGLSL_UST As New DataTable

    Public daKASFIT As New OdbcDataAdapter
    Public dtKASFIT As New DataTable

    Public daKASPOA As New OdbcDataAdapter
    Public dtKASPOA As New DataTable
    Public cbKASPOA As New OdbcCommandBuilder

    Public daKASPAP As New OdbcDataAdapter
    Public dtKASPAP As New DataTable

    Public daKASPAT As OdbcDataAdapter
    Public dtKASPAT As DataTable

    Public P_TRE As Boolean = True


    Public StartMerker As Boolean = True

    Public ebene As Int32 = 1

    Private Sub cnm218_Rechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub


    Public nicht_da_pr As Boolean = True

    Public AKT_FELD As String = ""

    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Refresh()
        Sleep(200)
        F7.BackColor = F7_FARBE_H
        Refresh()
        If ebene = 2 Then
            ebene = 1
            L_SCHALTEN()
            L_ANZ()

            'Ebene2 schließen, zurück zu Ebene 1
            DollarStatus = 0

            H_NUMMER.Focus()
        Else
            Close()
        End If
    End Sub

    '
    'Speichern alles in der Vereinbarung
    '
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Refresh()
        Sleep(100)
        L_SPEICHERN()

        ebene = 1

        L_SCHALTEN()
        F8.BackColor = F8_FARBE_H
        Refresh()

        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Close()
    End Sub

    '
    ' ToolBar-Funktionen
    '
    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsb_LOESCHEN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_LOESCHEN.Click
        F12.PerformClick()
    End Sub

    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click

        If StartMerker Then Exit Sub

        X_POS = 0
        Y_POS = 0
        Width = 1000
        Height = 750
        SPLITTER_VER.SplitterDistance = 305
        WindowState = FormWindowState.Normal
        SetDesktopBounds(X_POS, Y_POS, Width, Height)
        L_SETZE_VG()

    End Sub

    Private Sub KASPA004_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        Dim x As Int32 = Location.X
        Dim y As Int32 = Location.Y

        iBS_SetStatusText("")

        Refresh()

    End Sub

    Private Sub F5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F5.Click
        Dim x_farbe As Color
        x_farbe = F5.BackColor
        F5.BackColor = Color.AntiqueWhite
        Refresh()
        Sleep(200)
        F5.BackColor = x_farbe
        Refresh()

        PAANZ.PerformAction(CType(2, UltraGridAction), False, False)
    End Sub

    Private Sub F6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F6.Click
        Dim x_farbe As Color
        x_farbe = F6.BackColor
        F6.BackColor = Color.AntiqueWhite
        Refresh()
        Sleep(200)
        F6.BackColor = x_farbe
        Refresh()

        PAANZ.PerformAction(CType(1, UltraGridAction), False, False)

    End Sub

    Public P_SORT As String = ""

    Public loe_projekt As String = ""

    Public nichts_machen As Boolean = False

    Private Sub F12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F12.Click
        L_LOESCHEN()
    End Sub

    Private Sub tsm_08_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_08.Click
        If tsm_08.Checked() Then
            'Ist bereits gesetzt,nix machen
        Else
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_HOLE_PA()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub
    Private Sub tsm_09_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_09.Click
        If tsm_09.Checked() Then
            'Ist bereits gesetzt,nix machen
        Else
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_HOLE_PA()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub
    Private Sub tsm_10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_10.Click
        If tsm_10.Checked() Then
            'Ist bereits gesetzt,nix machen
        Else
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_HOLE_PA()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub
    Private Sub tsm_11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_11.Click
        If tsm_11.Checked() Then
            'Ist bereits gesetzt,nix machen
        Else
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False

        L_HOLE_PA()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub
    Private Sub tsm_12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_12.Click
        If tsm_12.Checked() Then
            'Ist bereits gesetzt,nix machen
        Else
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False

        L_HOLE_PA()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub


    Private Sub tsm_FUNKTIONEN_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If

    End Sub

    Public HITS As Int32 = 0
    Public hits_ba As Int32 = 0
    Public ADNR As Int32 = 0

    Public X_POS As Int32 = 100
    Public Y_POS As Int32 = 100
    Public rsplitter As Int32 = 0
    Public paanz_zh As Int32 = 25
    Public letzte_pa As Int32 = 0

    Private Sub B_SUCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_SUCH.Click
        If StartMerker Then Exit Sub
        Dim was As String = CStr(SUEIN.Value)
        Dim gefunden As Boolean = False

        For i As Int32 = 0 To SUEIN.Items.Count - 1
            If SUEIN.Items.All(i).ToString = was Then
                gefunden = True
                Exit For
            End If
        Next

        If gefunden = False Then SUEIN.Items.Add(was)

        StartMerker = False
        L_HOLE_PA()
    End Sub

    Private Sub SUEIN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.TextChanged
        If SUEIN_AKTIV = False Then
            Exit Sub
        End If
        Dim laenge As Int32 = SUEIN.TextLength

        If SUEIN_AB > laenge Then
            Exit Sub
        End If

        B_SUCH.PerformClick()
        SUEIN.Focus()
        SUEIN.SelectionStart = SUEIN.TextLength

    End Sub

    Private Sub SUEIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Enter
        If SUEIN_AKTIV Then
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.Wheat
            SUEIN.CharacterCasing = CharacterCasing.Lower
        Else
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.WhiteSmoke
            SUEIN.CharacterCasing = CharacterCasing.Lower

        End If
    End Sub

    Private Sub SUEIN_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SUEIN.KeyDown

        If StartMerker Then Exit Sub

        Select Case (e.KeyValue)
            Case 38
            Case 40
            Case 39
            Case 37
            Case 34
            Case 33
            Case 36
            Case 13
                B_SUCH.PerformClick()
            Case 35

        End Select
    End Sub

    Private Sub SUEIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Leave
        B_SUCH.Focus()
    End Sub

    Private Sub tsb_380_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_380.Click
        B_Excel.PerformClick()
    End Sub

    Private Sub F11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F11.Click
        B_Excel.PerformClick()
    End Sub
    Private Sub tsm_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.Click
        B_Excel.PerformClick()
    End Sub
    Private Sub B_Excel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Excel.Click
        Dim pfad As String
        Dim xlsname, pdfname As String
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

        pfad = TMPDIR & AppVar.BENUTZER


        Dim row As UltraGridRow
        Dim cell As UltraGridCell
        xlsname = ""
        pdfname = ""


        Cursor.Current = Cursors.WaitCursor

        If tsm_SW.Checked Then
            For Each row In PAANZ.Rows

                'Alle Einträge selektiert !!
                For Each cell In row.Cells
                    cell.Appearance.ForeColor = Color.Black
                    cell.Appearance.BackColor = Color.White
                Next
            Next

        End If

        If Not tsm_EXART_EXCEL.Checked And Not tsm_EXART_PDF.Checked Then
            tsm_EXART_EXCEL.Checked = True
        End If

        '
        '  Nur Excel-Export anstossen
        '

        If tsm_EXART_EXCEL.Checked Then
            xlsname = pfad & ".xls"

            Try


                If IO.File.Exists(xlsname) Then
                    IO.File.Delete(xlsname)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & xlsname & "'kann nicht geöffnet werden!")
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
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & xlsname & "]")
                Refresh()

                UltraGridExcelExporter.Export(PAANZ, xlsname)

                Process.Start("excel.exe", xlsname)

            Catch ex As Exception
            End Try
        End If

        '
        '  Nur PDF-Export anstossen
        '

        If tsm_EXART_PDF.Checked Then
            pdfname = pfad & ".pdf"

            Try


                If IO.File.Exists(pdfname) Then
                    IO.File.Delete(pdfname)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & pdfname & "'kann nicht geöffnet werden!")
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
            nichts_machen = True

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & pdfname & "]")
            Refresh()


            Dim pdfReport As New Report.Report
            Dim section As Report.Section.ISection
            Dim section_pnr As Report.Section.PageNumbering


            section = pdfReport.AddSection()

            section_pnr = section.PageNumbering

            section_pnr.Template = "Positionsarten - Seite [Page #] von [TotalPages] - " & DateTime.Today & " - " & PROJEKT_ANZ
            section_pnr.SkipFirst = False

            section_pnr.Alignment.Vertical = CType(4, Report.Alignment)
            section_pnr.Alignment.Horizontal = CType(0, Report.Alignment)
            section_pnr.First = 1

            UltraGridDocumentExporter.TargetPaperSize = Report.PageSizes.A4
            If tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Report.PageOrientation.Portrait
            End If


            UltraGridDocumentExporter.Export(PAANZ, section)
            Try
                pdfReport.Publish(pdfname, Report.FileFormat.PDF)

                PDF_Anzeige("A", pdfname)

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
                            If pdfname.ToLower.IndexOf(".pdf") >= 0 Then
                                Process.Start("WINWORD.EXE", Chr(34) & pdfname & Chr(34))
                            Else
                                Process.Start("WINWORD.EXE", Chr(34) & pdfname & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            Dim st As New StackTrace()
                            Dim ex_Renamed As Exception = ex
                            Dim Nachrichten As String = ""
                            Dim frm As New GL.Fehlermeldung(st, ex_Renamed, False, Nachrichten)
                        End Try
                    End If
                End If
            Catch ex As Exception
                Try
                    Process.Start("AcroRd32.exe", pdfname)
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
                                If pdfname.ToLower.IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", Chr(34) & pdfname & Chr(34))
                                Else
                                    Process.Start("WINWORD.EXE", Chr(34) & pdfname & ".pdf" & Chr(34))
                                End If
                            Catch ex2 As Exception
                                Dim st As New StackTrace()
                                Dim ex_Renamed As Exception = ex2
                                Dim Nachrichten As String = ""
                                Dim frm As New GL.Fehlermeldung(st, ex_Renamed, False, Nachrichten)
                            End Try
                        End If
                    End If
                Catch exc As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & pdfname & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" + vbCrLf + PDFVIEWER + vbCrLf + "eingestellt!")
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
                End Try
            End Try

            nichts_machen = False

        End If

        iBS_SetStatusText("")
        Refresh()

        Cursor.Current = Cursors.Arrow

        '
        '  Sollte PAANZ nur für Selektierte gedacht worden sein, dann den Selektionsstatus wieder zurücksetzen !
        '
        If tsm_SW.Checked Then
            L_HOLE_PA()
        End If

    End Sub

    Private Sub tsm_EXART_PDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_TT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub



End Class
