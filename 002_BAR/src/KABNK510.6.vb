' Event handlers for a cost-review form that opens an info window, resets the window size,
' switches the position grid between a filtered and a full view, and exports grid contents to
' Excel or PDF. Handlers that report problems build ASKText through PutItemID, using keys T0–T5
' for text lines, B0–B5 for button captions and BI, then set DollarStatus to 0 and call ASK. Code
' that needs the answer reads DollarStatus afterwards. StartMerker blocks two handlers while it is
' set. One HoverFont field is shared by the hover effects of three buttons.
Imports System
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.Odbc

Imports BAR.BAR_Global
Imports BAR.BAR_Subs

Imports GL
Imports GL.GLModule
Imports GL.DTModule
Imports GL.UFModule
Imports GL.UserCls

Imports iBSGLModule_DB.IBSDBModule


Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport

Imports Infragistics.Win.UltraWinEditors


Imports Infragistics.Documents.Excel

Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Documents.Reports.Report.Text
Imports Infragistics.Documents.Reports.Report.Table

Partial Friend Class KABNK510
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads the global settings row from KAVOR and derives the info directory from its DRVOR field
    ''' before opening an ANZINFO window owned by this form.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim cmd As New Odbc.OdbcCommand

        cmd.Parameters.Clear()
        Try

            cmd.Connection = cnnPGMKAIBS

            ' ODBC binds the ? markers by position, not by name, so the two Add calls below must
            ' stay in the same order as the markers in the SQL.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

            cmd.CommandType = CommandType.Text
            Me.daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            Me.daKAVOR.Fill(dtKAVOR)

            Dim DRVOR As String = ""
            ' With no settings row there is no directory to derive, so the user gets a single OK
            ' message and the info window is never opened.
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
                Exit Sub
            Else
                ' GetItemID pulls the INFO entry out of the DRVOR string, and a fixed subfolder is
                ' appended. For example, an INFO value of "C:\Info " trims to "C:\Info", which
                ' gives "C:\Info\510 Nachkalkulation".
                DRVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
                PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim + "\510 Nachkalkulation"
            End If
        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim FHM As New Fehlermeldung(st, ex, False, "")
            ' Exit Sub still runs the Finally block, so the command is disposed on both the error
            ' path and the no-row path.
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        ' The window is created only after PROGRAMM_INFO is set, so it can read the directory from
        ' that field. Adding it as an owned form keeps it above this form and closes it together
        ' with this form.
        Dim ownedForm As New ANZINFO
        Me.AddOwnedForm(ownedForm)
        ownedForm.ShowInTaskbar = True
        ownedForm.Text = Me.Text

        Try
            ownedForm.Show()
            ownedForm.Activate()
        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim FHM As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
    End Sub

    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        ' Forwards to the menu item, so the toolbar button and the menu share one code path,
        ' including the StartMerker guard.
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click

        If StartMerker = True Then
            Exit Sub
        End If

        ' Moves the form to the top-left corner at a fixed 1280×1024 size.
        X_POS = 0
        Y_POS = 0

        Me.Width = 1280
        Me.Height = 1024
        ' The state must be Normal before SetDesktopBounds. On a maximized form the bounds would
        ' only change the restore size.
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()

    End Sub

    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The button text is the toggle state. It shows the view the next click switches to.
    ''' </summary>
    Private Sub B_AUFZU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_AUFZU.Click
        If B_AUFZU.Text = "Zusammenstellung" Then
            B_AUFZU.Text = "Alle Positionen"
            B_AUFZU.Checked = True

            ' hier Selektion der 'Positionen' nach der Kostenstelle

            Try
                ' A DataView over dtPOS filters the rows without changing the table, so L_ANZ can
                ' rebind the full data later.
                Dim dv As New System.Data.DataView(dtPOS)
                dv.RowFilter = "KZST <> 'F'"

                OZANZ.DataSource = dv
            Catch ex As System.Exception
                Dim st As New StackTrace()
                Dim FHM As New Fehlermeldung(st, ex, False, "")
            End Try
        Else
            B_AUFZU.Text = "Zusammenstellung"
            B_AUFZU.Checked = False

            L_ANZ()
        End If
    End Sub

    ''' <summary>
    ''' Exports to a per-user file in TMPDIR. The visible grid decides the format: Excel when NUANZ
    ''' is shown, otherwise a PDF of OZANZ.
    ''' </summary>
    Private Sub F11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F11.Click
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


        ' The two strings are joined with no separator added, so TMPDIR must end with one for the
        ' file to land inside the directory.
        Dim Datei As String = TMPDIR + AppVar.BENUTZER

        Dim ExcelDatei As String = ""
        Dim PDFDatei As String = ""

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If NUANZ.Visible = True Then

            ExcelDatei = Datei & ".xls"

            Try
                ' An existing file from an earlier export is deleted first. If it is locked, for
                ' instance still open in Excel, the delete throws and the export is abandoned
                ' after the message.
                If System.IO.File.Exists(ExcelDatei) = True Then System.IO.File.Delete(ExcelDatei)
            Catch ex As System.Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & ExcelDatei & "'kann nicht geöffnet werden!")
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
                Exit Sub
            End Try

            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & ExcelDatei & "]")
                Me.Refresh()

                UltraGridExcelExporter.Export(NUANZ, ExcelDatei)

                ' The path is wrapped in quotes so that spaces in TMPDIR or the user name do not
                ' split it into several arguments.
                System.Diagnostics.Process.Start("excel.exe", """" & ExcelDatei & """")
            Catch ex As System.Exception
                Dim st As New StackTrace()
                Dim FHM As New Fehlermeldung(st, ex, False, "")
            End Try
            ' The Excel branch ends here and skips the status reset and L_ANZ call at the end of
            ' the method.
            F7.PerformClick()

            Exit Sub
        End If

        PDFDatei = Datei & ".pdf"

        Try
            If System.IO.File.Exists(PDFDatei) = True Then System.IO.File.Delete(PDFDatei)
        Catch ex As System.Exception
            ASKText = ""
            ' Unlike the Excel branch, this catch has no Exit Sub, so the PDF export goes on after
            ' the message.
            PutItemID(ASKText, "T0", "Die Datei '" & PDFDatei & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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

        iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDFDatei & "]")
        Me.Refresh()

        Dim report As New Infragistics.Documents.Reports.Report.Report()

        Dim geoSection As ISection = report.AddSection()

        With geoSection.PageNumbering

            ' The report engine fills in the [Page #] and [TotalPages] tokens for each page. With
            ' project "4711" on page 2 of 5, the footer reads "4711 - Seite 2 von 5 - " followed
            ' by DRUDAT.
            .Template = A_PROJEKT.Value & " - Seite [Page #] von [TotalPages] - " & DRUDAT.Value
            .SkipFirst = False

            .Alignment.Vertical = Alignment.Middle
            .Alignment.Horizontal = Alignment.[Default]

            .First = 1

        End With

        UltraGridDocumentExporter.TargetPaperSize = PageSizes.A4
        UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Landscape
        ' The grid is rendered into the section set up above, so the page numbering applies to
        ' every exported page.
        UltraGridDocumentExporter.Export(OZANZ, geoSection)

        Try
            report.Publish(PDFDatei, Infragistics.Documents.Reports.Report.FileFormat.PDF)
            ' Any exception from Publish or PDF_Anzeige leads to the outer Catch, which opens the
            ' file directly in AcroRd32.exe instead.
            PDF_Anzeige("A", PDFDatei)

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

                ' Word is started only when DollarStatus is 2 after the dialog. Any other value
                ' leaves the PDF as it is.
                If DollarStatus = 2 Then

                    Try
                        If PDFDatei.ToLower.IndexOf(".pdf") >= 0 Then
                            System.Diagnostics.Process.Start("WINWORD.EXE", """" & PDFDatei & """")
                        Else
                            System.Diagnostics.Process.Start("WINWORD.EXE", """" & PDFDatei & ".pdf""")
                        End If

                    Catch ex As Exception
                        Dim FHM As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    End Try
                End If
            End If
        Catch ex As System.Exception
            Try
                ' This is the fallback viewer. If it cannot be started either, the message names
                ' the configured PDFVIEWER, and the method exits before the status text and cursor
                ' are reset.
                System.Diagnostics.Process.Start("AcroRd32.exe", """" & PDFDatei & """")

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
                            If PDFDatei.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & PDFDatei & """")
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & PDFDatei & ".pdf""")
                            End If
                        Catch ex1 As Exception
                            Dim FHM1 As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex1, False, "")
                        End Try
                    End If
                End If
            Catch ex1 As System.Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & PDFDatei & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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


        ' This reset runs only on the PDF path. It clears the status line, restores the cursor and
        ' calls L_ANZ.
        iBS_SetStatusText("")
        Me.Refresh()
        Windows.Forms.Cursor.Current = Cursors.Arrow

        L_ANZ()


    End Sub

    ''' <summary>
    ''' A modally shown form is not allowed to stay minimized. After the message it is put back to
    ''' Normal. That raises SizeChanged again, but the state is then Normal, so the check does not
    ''' repeat.
    ''' </summary>
    Private Sub ME_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If Me.Modal = True Then
            If Me.WindowState = FormWindowState.Minimized Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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
                Me.WindowState = FormWindowState.Normal
            End If
        End If

    End Sub


    ''' <summary>
    ''' While StartMerker is set, changes to the check state do not call L_SCHRIST.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then
            Exit Sub
        End If

        L_SCHRIST()
        ' Clicking a menu item closes its drop-down, so the options menu is opened again to let
        ' the user keep changing settings.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' One bold font shared by the F7, F8 and F11 hover handlers. It is created on mouse enter and
    ''' disposed on mouse leave, so at most one instance exists at a time.
    ''' </summary>
    Private HoverFont As Font = Nothing

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        ' The font is created only when none exists, so a repeated enter event does not create a
        ' second font object.
        If HoverFont Is Nothing Then HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Font = HoverFont
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        ' The control gets its normal font back before HoverFont is disposed, so it never holds a
        ' disposed font.
        F7.Font = FTAf0
        If HoverFont IsNot Nothing Then HoverFont.Dispose() : HoverFont = Nothing
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        If HoverFont Is Nothing Then HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Font = HoverFont
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
        If HoverFont IsNot Nothing Then HoverFont.Dispose() : HoverFont = Nothing
    End Sub

    Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        If HoverFont Is Nothing Then HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        F11.Font = HoverFont
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
        If HoverFont IsNot Nothing Then HoverFont.Dispose() : HoverFont = Nothing
    End Sub

    Private Sub tsm_NU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NU.Click
        L_NU()
    End Sub

    Private Sub tstb_KA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tstb_KA.Enter
        ' Shows a hint in the status line when the field gets focus. Refresh repaints it right
        ' away.
        iBS_SetStatusText("Kostenart für Nachunternehmer.")
        Me.Refresh()

    End Sub


End Class
