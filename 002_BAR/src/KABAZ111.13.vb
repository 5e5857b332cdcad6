' Event handlers for a form that shows its rows in the grid AZANZ, switches between two levels
' held in ebene, and exports the grid to a spreadsheet and/or PDF file. Function-key buttons
' (F5–F8, F12) and toolbar or menu items mostly forward to each other through PerformClick or call
' L_* routines, so each action has one handler. Dialogs are built in the shared string ASKText
' with PutItemID and shown by ASK; the answer is read back from the shared DollarStatus. The
' export writes to a per-user file in TMPDIR, and tsm_08 to tsm_12 act as one exclusive choice
' that reloads the grid through L_HOLE_AZ.
Imports System.Data.Odbc
Imports GL.UFModule
Imports GL.GLModule
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports BAR.BAR_Global

Partial Friend Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The window caption is built once, when the form instance is created, so a later change to
    ''' PROJEKT_ANZ does not show up in it.
    ''' </summary>
    Dim Me_Text As String = "Rechnungen [15.05.2024]" & " [" & PROJEKT_ANZ & "]"

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    ''' <summary>
    ''' cnnPGMKAIBS is the connection tsm_INFO_Click runs its KAVOR query on; it is not opened here,
    ''' and a DataAdapter's Fill opens a closed connection itself and closes it again afterwards.
    ''' </summary>
    Dim cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection

    ''' <summary>
    ''' daKAVOR and dtKAVOR are reused on every INFO click; the table is cleared before each Fill so
    ''' rows from earlier lookups do not pile up.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    Dim daKASBKR As New OdbcDataAdapter
    Dim dtKASBKR As New DataTable

    ''' <summary>
    ''' KABPRO and KABPRA are the only pairs declared with an OdbcCommandBuilder, which can derive
    ''' insert, update and delete commands from its adapter's select command once it is linked to
    ''' that adapter.
    ''' </summary>
    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim cbKABPRO As New OdbcCommandBuilder

    Dim daKABPRZ As New OdbcDataAdapter
    Dim dtKABPRZ As New DataTable

    Dim daKABPRA As New OdbcDataAdapter
    Dim dtKABPRA As New DataTable
    Dim cbKABPRA As New OdbcCommandBuilder

    Dim daFIBUCH As New OdbcDataAdapter
    Dim dtFIBUCH As New DataTable

    Dim daKABMED As New OdbcDataAdapter
    Dim dtKABMED As New DataTable

    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS As New DataTable

    Dim daFISTAMM As New OdbcDataAdapter
    Dim dtFISTAMM As New DataTable

    Dim daGLSL_UST As New OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable

    ''' <summary>
    ''' dtOP and dtOPA share the single adapter daOP, just as dtUM and dtUMA share daUM below.
    ''' </summary>
    Dim daOP As New OdbcDataAdapter
    Dim dtOP As New DataTable
    Dim dtOPA As New DataTable

    Dim daUM As New OdbcDataAdapter
    Dim dtUM As New DataTable
    Dim dtUMA As New DataTable

    Dim daKABKTR As New OdbcDataAdapter
    Dim dtKABKTR As New DataTable

    ''' <summary>
    ''' Starts as True, and while it stays True, tsm_NORM_Click returns at once without resizing the
    ''' window.
    ''' </summary>
    Dim StartMerker As Boolean = True

    ''' <summary>
    ''' Level of the form: F7 at level 2 drops back to 1 and redisplays, F7 at any other level
    ''' closes the form, and F8 always sets it to 1.
    ''' </summary>
    Dim ebene As Integer = 1
    Dim nicht_da_pr As Boolean = True ' Partner nicht in PR erfasst 
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim loe_projekt As String = ""
    ''' <summary>
    ''' Set to True by B_Excel_Click before it builds the PDF and back to False after the publish
    ''' and viewer steps.
    ''' </summary>
    Dim nichts_machen As Boolean = False
    Dim iBS_GridButtonClick As Boolean = False
    Const DollarWahl As Integer = 0 ' normale Meldung in ASK
    Dim HITS As Integer = 0
    Dim hits_ba As Integer = 0
    Dim ADNR As Integer = 0

    ''' <summary>
    ''' tsm_NORM_Click resets both to 0 and passes them to SetDesktopBounds, which puts the window
    ''' at the top-left corner of the desktop.
    ''' </summary>
    Friend X_POS As Integer = 0
    Friend Y_POS As Integer = 0

    Dim rsplitter As Integer = 0


    Dim anz_az As Integer = 0
    Dim azanz_zh As Integer = 25

    Dim mwst_satz As Decimal = 19D
    Dim Summe_ANZ As Decimal = 0D
    Dim Summe_ANF As Decimal = 0D
    Dim Summe_SKO As Decimal = 0D

    ''' <summary>
    ''' InitializeComponent creates the designer controls, so it has to run before any handler here
    ''' touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Process.Start with a bare executable name relies on the system search path to find the
    ''' program.
    ''' </summary>
    Private Sub cnm218_Rechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' Shows the pressed colour, forces a repaint and sleeps 100 ms on the UI thread so the press
    ''' is visible, then restores F7_FARBE_H.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        ' Back from level 2: L_SCHALTEN switches the controls, L_ANZ redisplays for the number in
        ' NUMMER (converted by iBSInt), and DollarStatus is cleared before focus returns to
        ' NUMMER.
        If ebene = 2 Then
            ebene = 1
            L_SCHALTEN()
            L_ANZ(GL.GLModule.iBSInt(NUMMER.Value))
            DollarStatus = 0
            NUMMER.Focus()
        Else
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' L_SPEICHERN runs before the colour is restored, so F8 keeps its pressed colour for the whole
    ''' save.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        L_SPEICHERN()

        F8.BackColor = F8_FARBE_H

        ' The form returns to level 1 after the save whatever L_SPEICHERN did.
        ebene = 1
        L_SCHALTEN()
        NUMMER.Focus()

    End Sub
    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub
    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()

    End Sub
    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub
    ''' <summary>
    ''' Toolbar buttons forward to F12 and tsm_NORM through PerformClick, so the toolbar, the keys
    ''' and the menu share one handler each.
    ''' </summary>
    Private Sub tsb_LOESCHEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_LOESCHEN.Click
        F12.PerformClick()
    End Sub
    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    ''' <summary>
    ''' Restores a fixed layout: 1400 x 720 at the origin with the splitter at 530, then L_SETZE_VG.
    ''' SetDesktopBounds receives the Width and Height just assigned.
    ''' </summary>
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        If StartMerker Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Me.Width = 1400
        Me.Height = 720
        SPLITTER_VER.SplitterDistance = 530
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Width, Height)
        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Puts the window position in the status bar on every move, for example "X=120 Y=40".
    ''' </summary>
    Private Sub KABAZ111_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        Dim tmpx As Integer = Me.Location.X
        Dim tmpy As Integer = Me.Location.Y
        iBS_SetStatusText("X=" & tmpx & " Y=" & tmpy)
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The two False arguments pass no Shift or Ctrl state, so the grid action only moves the
    ''' active cell: to the first cell of the row here, and to the previous cell in F6_Click.
    ''' </summary>
    Private Sub F5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F5.Click
        AZANZ.PerformAction(UltraWinGrid.UltraGridAction.FirstCellInRow, False, False)

    End Sub
    Private Sub F6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F6.Click
        AZANZ.PerformAction(UltraWinGrid.UltraGridAction.PrevCell, False, False)
    End Sub
    Private Sub F12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F12.Click
        L_LOESCHEN()
    End Sub
    ''' <summary>
    ''' tsm_08 to tsm_12 form one exclusive choice. If the item's check is toggled before Click is
    ''' raised, the Else branch means the user clicked the option that was already selected: it is
    ''' checked again and nothing reloads. Otherwise, for example when tsm_11 is clicked while
    ''' tsm_09 is set, the other four are cleared and L_HOLE_AZ reloads. The menus are reopened
    ''' either way so they stay visible after a pick.
    ''' </summary>
    Private Sub tsm_08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = True Then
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
        L_HOLE_AZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_09 as the selected item.
    ''' </summary>
    Private Sub tsm_09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = True Then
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
        L_HOLE_AZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    Private Sub tsm_10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = True Then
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
        L_HOLE_AZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    Private Sub tsm_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = True Then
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
        L_HOLE_AZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    Private Sub tsm_12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = True Then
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
        L_HOLE_AZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Sets the menu caption from the export type options each time the menu is entered; if neither
    ''' option is checked, the previous caption stays.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub
    Private Sub tsb_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EXCEL.Click
        B_Excel.PerformClick()
    End Sub
    Private Sub tsm_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.Click
        B_Excel.PerformClick()
    End Sub

    ''' <summary>
    ''' Exports the grid AZANZ as a spreadsheet, as a PDF, or both, in that order, to TMPDIR plus
    ''' the user name from AppVar, so each run overwrites that user's previous export.
    ''' </summary>
    Private Sub B_Excel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Excel.Click
        If TMPDIR = "" Then
            ' The dialog text is rebuilt from empty: PutItemID stores keyed items T0–T5 (message
            ' lines), B0–B5 (button captions) and BI in ASKText, and ASK is called with
            ' DollarStatus cleared to 0 first.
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
        ' The path is joined without a separator, so TMPDIR must end in a backslash: "C:\TMP\" and
        ' user "USER1" give "C:\TMP\USER1.xls", while "C:\TMP" would give "C:\TMPUSER1.xls".
        Dim MERK_EXCEL As String = TMPDIR & AppVar.BENUTZER
        Dim EXCEL_NAME As String = ""
        Dim PDF_NAME As String = ""
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' For a black-and-white export every cell is set to black on white before exporting; the
        ' end of this method calls L_ANZ(1) to redraw the grid with its normal colours.
        If tsm_SW.Checked Then
            For Each row As UltraWinGrid.UltraGridRow In AZANZ.Rows
                For Each cell As UltraWinGrid.UltraGridCell In row.Cells
                    cell.Appearance.ForeColor = System.Drawing.Color.Black
                    cell.Appearance.BackColor = System.Drawing.Color.White
                Next
            Next
        End If
        ' With no type chosen, the spreadsheet becomes the default, and the option stays checked
        ' for later exports.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If
        If tsm_EXART_EXCEL.Checked = True Then
            EXCEL_NAME = MERK_EXCEL & ".xls"
            ' The old file is deleted first; if that fails, for example because the file is still
            ' open, the message is shown and the export is still attempted under the same name.
            Try
                If System.IO.File.Exists(EXCEL_NAME) Then
                    System.IO.File.Delete(EXCEL_NAME)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & EXCEL_NAME & "'kann nicht geöffnet werden!")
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
            ' Any error from the export or from starting excel.exe is reported here,
            ' and a PDF export still follows.
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & EXCEL_NAME & "]")
                Me.Refresh()
                UltraGridExcelExporter.Export(AZANZ, EXCEL_NAME)
                ' The path is quoted so that spaces in TMPDIR or in the user name survive on the
                ' command line.
                System.Diagnostics.Process.Start("excel.exe", "" & ControlChars.Quote & EXCEL_NAME & ControlChars.Quote)

            Catch ex As Exception
                Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            End Try
        End If
        If tsm_EXART_PDF.Checked = True Then
            PDF_NAME = MERK_EXCEL & ".pdf"
            Try
                If System.IO.File.Exists(PDF_NAME) Then
                    System.IO.File.Delete(PDF_NAME)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & PDF_NAME & "'kann nicht geöffnet werden!")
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
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDF_NAME & "]")
            Me.Refresh()
            ' One report with one section takes the grid; the library fills in the [Page #] and
            ' [TotalPages] tokens, and Date.Today is formatted by the current culture.
            Dim report = New Infragistics.Documents.Reports.Report.Report()
            Dim dokSection = report.AddSection()
            With dokSection.PageNumbering
                .Template = "Rechnungen - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & PROJEKT_ANZ
                .SkipFirst = False
                .Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
                .Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
                .First = 1
            End With
            ' A4 paper in every case; tsm_QUER only chooses landscape over portrait.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If
            UltraGridDocumentExporter.Export(AZANZ, dokSection)
            ' PDF_OK is the only link between this Try and its Catch, so moving the assignment
            ' would change which failure path runs.
            Dim PDF_OK As Boolean = False
            Try
                report.Publish(PDF_NAME, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_OK = True
                ' PDF_Anzeige shows the file first, and only then is the word-processor question
                ' asked when WORD_Aufruf is set.
                PDF_Anzeige("A", PDF_NAME)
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
                    ' Only DollarStatus = 2 is treated as "Ja" from B1; "Nein" and any other
                    ' result skip the call.
                    If DollarStatus = 2 Then
                        ' Errors from starting the word processor are reported here and do not
                        ' reach the outer Catch, so they never trigger the viewer fallback.
                        Try
                            If PDF_NAME.ToLower.IndexOf(".pdf") < 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", "" & ControlChars.Quote & PDF_NAME & ".pdf" & ControlChars.Quote)

                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", "" & ControlChars.Quote & PDF_NAME & ControlChars.Quote)

                            End If
                        Catch ex As Exception
                            Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                        End Try
                    End If
                End If

            Catch ex As Exception
                ' Reached when publishing or showing the PDF fails. A failed publish is reported;
                ' after a failed display Acrobat Reader is started directly with the same path
                ' before giving up.
                If PDF_OK = False Then
                    Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                Else
                Try
                    System.Diagnostics.Process.Start("AcroRd32.exe", "" & ControlChars.Quote & PDF_NAME & ControlChars.Quote)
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
                                If PDF_NAME.ToLower.IndexOf(".pdf") < 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", "" & ControlChars.Quote & PDF_NAME & ".pdf" & ControlChars.Quote)

                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", "" & ControlChars.Quote & PDF_NAME & ControlChars.Quote)

                                End If
                            Catch ex2 As Exception
                                Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex2)

                            End Try
                        End If
                    End If


                Catch ex2 As Exception
                    ' The message names both the file and the configured PDFVIEWER, since either a
                    ' missing file or a wrong viewer setting can cause the failure.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & PDF_NAME & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
                End If
            End Try
            ' Reset after the publish and viewer steps, including the ones that went through a
            ' Catch.
            nichts_machen = False
        End If
        ' Clears the status text and restores the cursor set to wait at the start.
        iBS_SetStatusText("")
        Me.Refresh()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
        ' Redraws the grid after a black-and-white export, which overwrote the per-cell colours.
        If tsm_SW.Checked Then
            L_ANZ(1)
        End If
    End Sub
    ''' <summary>
    ''' Reopens the options menu and its submenu so more export types can be toggled without the
    ''' menu closing.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub
    ''' <summary>
    ''' The tooltip component simply follows the menu check, and the options menu is reopened
    ''' afterwards.
    ''' </summary>
    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Looks up the INFO directory in the global KAVOR row (PROGRAMM "GLOBAL", BENUTZER "ALLE"),
    ''' stores it with "\Rechnungen" appended in PROGRAMM_INFO, and opens ANZINFO.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            With cmdKAVOR
                .Connection = cnnPGMKAIBS
                ' ODBC placeholders are positional, so the parameters must be added in the order
                ' of the question marks; their names are not used for matching.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim TMPString As String = ""
            ' With no global row, the message is shown and the method returns before the info form
            ' opens.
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
                ' Only the first row is used. DRVOR holds keyed items, and an INFO value of "
                ' D:\INFO " becomes "D:\INFO\Rechnungen" after Trim.
                TMPString = dtKAVOR.Rows(0).Item("DRVOR")
                PROGRAMM_INFO = iBSStr(GetItemID(TMPString, "INFO")).Trim & "\Rechnungen"
            End If
        Catch ex As Exception

        Finally
            ' Only the command is disposed here; the connection stays with the form.
            If cmdKAVOR IsNot Nothing Then cmdKAVOR.Dispose()
        End Try
        ' The info form is owned by this form, so it is minimised and closed along with it, and
        ' Show opens it without blocking this form.
        Dim aCHILD_FORM = New ANZINFO
        Me.AddOwnedForm(aCHILD_FORM)
        aCHILD_FORM.ShowInTaskbar = True
        aCHILD_FORM.Text = "Rechnungen"
        Try
            aCHILD_FORM.Show()
            aCHILD_FORM.Activate()
        Catch ex As Exception
            Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Exit Sub
        Finally

        End Try
    End Sub
    Private Sub tsb_EDITOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub
    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    ''' <summary>
    ''' Both items only reopen the menu chain down to tsm_UM so the user can keep choosing.
    ''' </summary>
    Private Sub tsm_GEBUCHT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_GEBUCHT.Click
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_UM.ShowDropDown()
    End Sub
    Private Sub tsm_UNULL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_UNULL.Click
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_UM.ShowDropDown()
    End Sub
End Class
