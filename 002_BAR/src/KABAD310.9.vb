' Exports the marked rows of the ADANZ grid to a PDF or xls file and reloads the grid afterwards.
' It also prepares the form at startup: it opens the two ODBC connections, loads the lists, sets
' colours and tooltips, and builds empty change tables for KABMEK and KABMED with generated
' write-back commands. Function keys are routed to the F7, F8 and F12 buttons, so keyboard and
' mouse take the same path. The DB2… and …2DB helpers move values between DataRow fields and
' editor controls, treating empty and zero as "no value". DollarStatus, StartMerker and ASKText
' are shared state, set before or read after calls to ASK and the L_ routines.
Imports System.IO

Imports System.Data.Odbc

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport

Imports Infragistics.Documents

Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinMaskedEdit

Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABAD310
	Inherits CYLARIA.ENTW.iBS.iBSForm
    '______________________________________________________________________________________________________________________________
#Region "Löschen der Inhalte von VG-Grid und Buttons"
    Private Sub xlsAusgabe_InitializeColumn(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.InitializeColumnEventArgs) Handles UltraGridExcelExporter.InitializeColumn
    End Sub
    ''' <summary>
    ''' The colour change, Refresh and short pause come first so the pressed state is painted before
    ''' the form closes. DollarStatus is set to -1 before L_SETZE_VG runs. The colour is reset only
    ''' after Me.Close returns.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe

        Me.Refresh()
        ' The 100 ms pause keeps the changed button colour visible on screen before the work
        ' starts.
        System.Threading.Thread.Sleep(100)

        DollarStatus = -1

        L_SETZE_VG()
        Me.Close()
        F7.BackColor = F7_FARBE_H

    End Sub
#End Region
    '______________________________________________________________________________________________________________________________
#Region "Anforderungen"


    '______________________________________________________________________________________________________________________________
    Private Sub tsm_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.Click
        ' The menu entry reuses the F8 handler through PerformClick, so exporting from the menu
        ' and from the button behave the same.
        Call F8.PerformClick()
    End Sub
    '______________________________________________________________________________________________________________________________

#End Region
    '______________________________________________________________________________________________________________________________
#Region "Tastaturbehandlung"

#End Region
    '______________________________________________________________________________________________________________________________
#Region "Ausgabe"
    ''' <summary>
    ''' The steps run in order: count the marked rows, stop if there are none, delete the unmarked
    ''' rows from the grid, export to PDF and/or xls, then reload the data. The reload at the end is
    ''' needed because the grid holds only the marked rows after the export.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.Click
        Dim AnzAnforderungBAD As UltraGridRow
        Dim iAnzAnforderungBAD As Int32

        F8.BackColor = F8Farbe

        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        '-------------------------------------------------------------
        'Anzahl der AF werden ermittelt
        iAnzAnforderungBAD = 0
        ' Each row whose MAR cell is True is counted. For example, 3 marked rows out of 10 gives
        ' 3. A count of 0 shows the info message and leaves the grid untouched.
        For Each AnzAnforderungBAD In ADANZ.Rows
            If AnzAnforderungBAD.Cells("MAR").Value = True Then
                iAnzAnforderungBAD += 1
            End If
        Next
        If iAnzAnforderungBAD = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Adressen zum Export markiert!")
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

            ' BI picks the icon according to the inline legend. DollarStatus is set to 0 before
            ' each ASK call, in the same way in every message block of this handler.
            PutItemID(ASKText, "BI", "I") ' Icon   I=Info ?=Fragezeichen F=Fehler W=Warnung
            DollarStatus = 0
            Call ASK()
            Exit Sub
        End If
        'alle Datensätze die nicht "markiert" sind herausnehmen
        If TMPDIR <> "" Then
            ' The loop runs backwards because deleting a row shifts the indexes of the rows after
            ' it. With rows 0 to 4 where 1 and 2 are unmarked, deleting 2 and then 1 keeps every
            ' remaining index valid. A forward loop would skip the row after each deletion.
            ' Delete(False) removes the row without a confirmation prompt.
            For iindex As Integer = ADANZ.Rows.Count - 1 To 0 Step -1
                If ADANZ.Rows(iindex).Cells("MAR").Value = False Then
                    ADANZ.Rows(iindex).Delete(False)
                End If
            Next
        End If


        '-------------------------------------------------------------
        F8.BackColor = F8_FARBE_H
        Me.Refresh()

        ' This check comes after the filtering step. With an empty TMPDIR no rows were removed,
        ' and the handler stops after the error message without exporting or reloading.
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

            PutItemID(ASKText, "BI", "F") ' Icon   I=Info ?=Fragezeichen F=Fehler W=Warnung
            DollarStatus = 0
            Call ASK()
            Exit Sub
        End If

        ' FIL is TMPDIR followed directly by BENUTZER, with no separator added, so TMPDIR must end
        ' with its own separator. For example, TMPDIR "X\" and user "U" give "X\U", and the export
        ' then writes "X\U.pdf" or "X\U.xls". Each run overwrites the user's previous file.
        Dim FIL As String = TMPDIR & BENUTZER
        Dim FILXLS As String
        Dim FILPDF As String
        FILXLS = ""
        FILPDF = ""

        Cursor.Current = Cursors.WaitCursor

        ' With tsm_SW checked, every cell gets black text on a white background before the export,
        ' so the file carries no colour highlighting. The grid on screen shows the same colours
        ' until the reload at the end.
        If tsm_SW.Checked Then
            For Each pukligrowimGrid180 As UltraGridRow In ADANZ.Rows
                For Each pukligcellimGrid180 As UltraGridCell In pukligrowimGrid180.Cells
                    pukligcellimGrid180.Appearance.ForeColor = Color.Black
                    pukligcellimGrid180.Appearance.BackColor = Color.White
                Next
            Next
        End If

        '######################################################################################################################################################
        '######################################################################################################################################################
        '######################################################################################################################################################
        '######################################################################################################################################################
        '######################################################################################################################################################
        '######################################################################################################################################################
        '######################################################################################################################################################
        '######################################################################################################################################################
        If tsm_EXART_PDF.Checked = True Then
            ' StartMerker stays True while the PDF is built. It is set back to False on both exits
            ' of this branch: after a failed delete and after the export.
            StartMerker = True
            'PDF-Druck.

            FILPDF = FIL & ".pdf"
            ' Fehler abfangen
            Try
                ' The old file is removed first. If that fails, the message is shown and the
                ' export stops.
                If File.Exists(FILPDF) = True Then
                    File.Delete(FILPDF)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & FILPDF & "'kann nicht geöffnet werden!")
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
                PutItemID(ASKText, "BI", "F") ' Icon   I=Info ?=Fragezeichen F=Fehler W=Warnung
                DollarStatus = 0
                Call ASK()
                StartMerker = False
                Cursor.Current = Cursors.Arrow
                ' The reload runs here as well because the unmarked rows were already deleted from
                ' the grid. Without it, the screen would keep only the marked rows after the
                ' aborted export.
                If CB_ADR.Checked Then
                    Call L_HOLE_AD("A")
                ElseIf CB_BLA.Checked Then
                    Call L_HOLE_AD("B")
                ElseIf CB_POS.Checked Then
                    Call L_HOLE_AD("P")
                End If
                Exit Sub
            End Try

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & FILPDF & "]")
            Me.Refresh()
            'DOCU
            Dim iBSDokument As Infragistics.Documents.Reports.Report.Report
            Dim iBSSection As Infragistics.Documents.Reports.Report.Section.ISection
            Dim iBSSeiten As Infragistics.Documents.Reports.Report.Section.PageNumbering

            iBSDokument = New Infragistics.Documents.Reports.Report.Report
            iBSSection = iBSDokument.AddSection()
            iBSSeiten = iBSSection.PageNumbering
            ' The footer combines the exporter placeholders [Page #] and [TotalPages] with today's
            ' date and PROJEKT_ANZ. Numbering starts at 1, and the footer also shows on the first
            ' page because SkipFirst is False.
            iBSSeiten.Template = "Adressliste - Seite [Page #] von [TotalPages] - " & System.DateTime.Today & " - " & PROJEKT_ANZ
            iBSSeiten.SkipFirst = False
            iBSSeiten.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
            iBSSeiten.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Center
            iBSSeiten.First = 1
            ' Paper size and orientation are set on the exporter before Export is called, because
            ' they govern how the grid is laid out into the section. Landscape is used only when
            ' tsm_QUER is checked.
            UltraGridDocumentExporter.TargetPaperSize = Reports.Report.PageSizes.A4

            ' DEST_0020, DEST_0030 PDF-Ausgabe optimieren -->    START
            If tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Reports.Report.PageOrientation.Portrait
            End If
            ' DEST_0020, DEST_0030 PDF-Ausgabe optimieren -->    ENDE
            Call UltraGridDocumentExporter.Export(ADANZ, iBSSection)
            ' Export fills the section from the grid rows still present, which are only the marked
            ' ones. Publish then writes the whole report to FILPDF, with the total page count
            ' resolved.
            iBSDokument.Publish(FILPDF, Reports.Report.FileFormat.PDF)
            '_______________________________________
            Call PDF_Anzeige("A", FILPDF)

            ' WORD_Aufruf controls whether the follow-up question appears at all. After ASK
            ' returns, only a DollarStatus of 2 starts WINWORD.EXE.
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

                PutItemID(ASKText, "BI", "?") ' Icon   I=Info ?=Fragezeichen F=Fehler W=Warnung
                DollarStatus = 0
                Call ASK()
                If DollarStatus = 2 Then
                    Try
                        ' The path is wrapped in double quotes so that a directory or user name
                        ' containing spaces reaches WINWORD.EXE as a single argument.
                        If Not (FILPDF.ToLower.IndexOf(".pdf") < 0) Then
                            System.Diagnostics.Process.Start("WINWORD.EXE", """" & FILPDF & """")
                        Else
                            System.Diagnostics.Process.Start("WINWORD.EXE", """" & FILPDF & ".pdf""")
                        End If
                    Catch ex As Exception
                        ' A failure to start the program is passed to Fehlermeldung together with
                        ' a new StackTrace. The handler then carries on, because the PDF has
                        ' already been written.
                        Dim stTrace As StackTrace = New StackTrace
                        Dim Fehler As New Fehlermeldung(stTrace, ex, False)
                    End Try

                End If
            End If
            StartMerker = False
        End If
        '######################################################################################################################################################
        '######################################################################################################################################################
        '######################################################################################################################################################
        '######################################################################################################################################################
        '######################################################################################################################################################
        '######################################################################################################################################################
        '######################################################################################################################################################
        '######################################################################################################################################################
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            ' When neither format is checked, xls becomes the default, and the menu item stays
            ' checked for later runs. When both are checked, the PDF is produced first and the xls
            ' second.
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked = True Then

            FILXLS = FIL & ".xls"
            ' Fehler abfangen
            Try
                If File.Exists(FILXLS) = True Then
                    File.Delete(FILXLS)
                End If
            Catch ex As Exception
                ' A failed delete here shows the message but does not leave the method, unlike the
                ' PDF branch. The export below still runs, and any error from it goes to
                ' Fehlermeldung.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & FILXLS & "'kann nicht geöffnet werden!")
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
                PutItemID(ASKText, "BI", "F") ' Icon   I=Info ?=Fragezeichen F=Fehler W=Warnung
                DollarStatus = 0
                Call ASK()
            End Try

            ' Export and start share one Try, so a failed export also skips starting Excel, and the
            ' error is reported.
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & FILXLS & "]")
                Me.Refresh()
                ' Data Export to EXcel

                ' Infragistics
                Call UltraGridExcelExporter.Export(ADANZ, FILXLS)

                ' The quotes keep a path with spaces together as one argument to excel.exe. This
                ' line is reached only if the export above succeeded.
                System.Diagnostics.Process.Start("excel.exe", """" & FILXLS & """")

            Catch ex As Exception
                Dim stTrace As StackTrace = New StackTrace
                Dim Fehler As New Fehlermeldung(stTrace, ex, False)
            End Try
        End If
        ' The status text is cleared and the cursor restored on every path that reaches this
        ' point, including after export errors caught above.
        iBS_SetStatusText("")
        Me.Refresh()

        Cursor.Current = Cursors.Arrow

        'NACH Ausgabe Daten neu holen
        If CB_ADR.Checked Then
            ' The first checked box among CB_ADR, CB_BLA and CB_POS decides which letter is passed
            ' to L_HOLE_AD. This reload brings back the rows removed before the export. If none is
            ' checked, the grid keeps only the marked rows.
            Call L_HOLE_AD("A")
        ElseIf CB_BLA.Checked Then
            Call L_HOLE_AD("B")
        ElseIf CB_POS.Checked Then
            Call L_HOLE_AD("P")
        End If
    End Sub
#End Region
    '______________________________________________________________________________________________________________________________
#Region "PB"
    Private Sub F12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.Click
        Call L_LOE_AD()
    End Sub
#End Region
    '______________________________________________________________________________________________________________________________
#Region "Funktionen"
    ''' <summary>
    ''' The order of calls matters: START_INI, L_SCHRIST and PALAB run first, then the connections
    ''' open, then the grid and change tables are set up. If opening a connection fails, only
    ''' DollarStatus is set to -999 and startup continues. Errors in the later fills and command
    ''' builders go to Fehlermeldung and end L_START early, leaving StartMerker True and dtPROTO
    ''' unset.
    ''' </summary>
    Public Sub L_START()
        'START IM SERVER
        'LAYOUTVERWALTEN

        Dim LSQLCMD As OdbcCommand
        Dim LSQLCMD2 As OdbcCommand

        START_INI()

        L_SCHRIST()

        PALAB(Me)

        StartMerker = True

        Try
            cnnPGMDBIBS.ConnectionString = cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try
        Me.Text = Me_Text
        iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' DPI scaling is set only after the fonts were changed in L_SCHRIST and PALAB has run.
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        L_PB_ANZ("AUS", 0)

        L_HOLE_VG()

        L_HOLE_KT()

        L_HOLE_BL()

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

        tstb_BNR.BackColor = HeaderFarbe

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' Tooltips end up enabled only when both TOOLTIP_EIN is True and tsm_TT is checked. With
        ' TOOLTIP_EIN False, the menu item is also unchecked so it matches.
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        '----------------------------------------------
        ADANZ.iBSFirma = FIRMA
        ' The grid is given the company, form name, user, the layout name STANDARD and the DBIBS
        ' connection string, which are the values its layout handling is keyed on.
        ADANZ.iBSProgramm = Me.Name
        ADANZ.iBSBenutzer = BENUTZER
        ADANZ.iBSLayoutName = "STANDARD"

        'Änderung Code 29.11.2011
        'ab hier
        ADANZ.iBSConnectionString = cnnStrgDBIBS
        'bis hier (Layout-Probleme beim Grid!!!!!!)

        ADANZ.iBSLayoutVerwalten = LayoutVerwalten

        ' ************************************************************************************************************
        ' *
        ' *	--- Initalisieren der beiden Change-Datatables
        ' *
        ' ************************************************************************************************************
        LSQLCMD = New OdbcCommand
        LSQLCMD.Parameters.Clear()

        Try
            With LSQLCMD
                .Connection = cnnPGMKAIBS
                ' The filter FIRMA = -1 loads the column schema of KABMEK into dtKABMEK, together
                ' with any rows that carry that value. This gives a table that later changes can
                ' be added to.
                .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABMEK.SelectCommand = LSQLCMD
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)
        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace
            Dim Fehler As New Fehlermeldung(stTrace, ex, False)
            Exit Sub
        Finally
        End Try
        '_______________________________________________________________________
        ' CommandBuilder für die Tabelle KABMEK (Änderungen zurückschreiben)

        Try
            ' The command builder derives its statements from daKABMEK.SelectCommand, so the
            ' select must be assigned before this step. Passing True asks for parameters named
            ' after the columns.
            cbKABMEK = New OdbcCommandBuilder(daKABMEK)

            ' Commands vom CommandBuilder generieren lassen
            daKABMEK.InsertCommand = cbKABMEK.GetInsertCommand(True)
            daKABMEK.UpdateCommand = cbKABMEK.GetUpdateCommand(True)
            daKABMEK.DeleteCommand = cbKABMEK.GetDeleteCommand(True)
        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace
            Dim Fehler As New Fehlermeldung(stTrace, ex, False)
            Exit Sub
        Finally
        End Try

        LSQLCMD2 = New OdbcCommand
        LSQLCMD2.Parameters.Clear()

        Try
            With LSQLCMD2
                .Connection = cnnPGMKAIBS
                ' The KABMED table is prepared the same way as KABMEK: a FIRMA = -1 select gives
                ' the schema, then a command builder supplies the insert, update and delete
                ' commands.
                .CommandText = "SELECT * FROM KABMED WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABMED.SelectCommand = LSQLCMD2
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace
            Dim Fehler As New Fehlermeldung(stTrace, ex, False)
            Exit Sub
        Finally
        End Try
        '_______________________________________________________________________
        ' CommandBuilder für die Tabelle KABMED (Änderungen zurückschreiben)
        Try
            cbKABMED = New OdbcCommandBuilder(daKABMED)

            ' Commands vom CommandBuilder generieren lassen
            daKABMED.InsertCommand = cbKABMED.GetInsertCommand(True)
            daKABMED.UpdateCommand = cbKABMED.GetUpdateCommand(True)
            daKABMED.DeleteCommand = cbKABMED.GetDeleteCommand(True)
        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace
            Dim Fehler As New Fehlermeldung(stTrace, ex, False)
            Exit Sub
        Finally
        End Try

        ' dtPROTO is a single-column string table. Resetting StartMerker afterwards marks the end
        ' of startup.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(System.String))
        StartMerker = False
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' "Bold" in SCHRIST is checked first, then a checked tsm_SCHRIST also gives bold, and
    ''' "Regular" gives regular. Any other SCHRIST value with the menu item unchecked leaves the
    ''' fonts as they are. Only the form's direct child controls are changed, and nested controls
    ''' inherit the font unless they set their own.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each META As Control In Me.Controls
                META.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each META As Control In Me.Controls
                META.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each META As Control In Me.Controls
                META.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub
    ''' <summary>
    ''' keyData is compared as a whole value, so combinations such as Shift+F8 do not match and fall
    ''' through to the base class. Escape behaves like F7, and F7 is focused before its click.
    ''' Returning True marks the key as handled.
    ''' </summary>
    Protected Overloads Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.Control Then
            Return MyBase.ProcessDialogKey(keyData)
        End If

        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        End If

        If keyData = Keys.F8 Then
            F8.PerformClick()
            Return True
        End If

        If keyData = Keys.F12 Then
            F12.PerformClick()
            Return True
        End If

        If keyData = Keys.End Then
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Enter is turned into Tab only when the message's LParam, converted with CInt, equals
            ' 20080415. Every other Enter goes to the base class unchanged.
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function InitPGM() As Boolean

        Return True
    End Function


    ''' <summary>
    ''' DBNull.ToString returns an empty string, so a database NULL clears the combo to Nothing.
    ''' Otherwise the field is converted with CInt; for example, the value 12 selects 12.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' NULL and 0 both set the editor to 0, and any other value is copied with CDbl; for example,
    ''' 2.5 gives 2.5.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' NULL and 0 both leave the editor at Nothing, so a zero shows as an empty field. CInt rounds
    ''' fractional values to the nearest even number at halves; for example, 2.5 gives 2.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' This works the same way as DB2UNEInteger but converts with CLng, so values beyond the
    ''' Integer range are kept.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Only Nothing counts as empty here, so a combo value of 0 is written as 0. Nothing is written
    ''' as DBNull when ue_DBNull is True, otherwise as ue_Wert; for example, Nothing with False and
    ''' 5 stores 5.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' Nothing, empty text and 0 are all treated as no value and become DBNull or ue_Wert. For
    ''' example, 0 with ue_DBNull False and ue_Wert -1 stores -1, while 3.5 stores 3.5.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) <> 0 Then
                    ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
                ElseIf ue_DBNull = True Then
                    ue_dr(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            ElseIf ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' The zero test uses CDbl but the stored value uses CInt. So 0.4 counts as non-zero and is
    ''' stored as 0, rather than as DBNull or ue_Wert, while 7 stores 7.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) <> 0 Then
                    ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
                ElseIf ue_DBNull = True Then
                    ue_dr(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            ElseIf ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
#End Region
End Class
