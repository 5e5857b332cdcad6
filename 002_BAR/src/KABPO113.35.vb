' Builds a position list for the current project and outputs it to Excel, to a PDF, or to an
' on-screen panel. L_EXCEL reads the KABPOS rows for the company and project in OZ order. It turns
' each stage-text row into a heading and each position row into a priced line, and inserts
' subtotal and grand-total rows into a local table bound to the DRANZ grid. The grid, not the
' table, is what gets exported, so edits made to grid cells (the 40-character cut of KTE for PDF)
' change the output. Shared state lives on the form (dtKABPOS, daKABPOS, nichts_machen, the tsm_
' menu items) and in BAR_Global, whose ASKText and DollarStatus are filled before each ASK call.
Imports System.IO
Imports GL
Imports Infragistics.Win
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The method runs in this order: ensure an export kind, load rows, build dtPosAnz, bind it to
    ''' DRANZ, then either show the panel (DRANZ_MERKER) or write files named after the user under
    ''' TMPDIR. _ba only decides whether the timestamp and BAUAKTE_PROJEKT folder step runs: empty
    ''' skips it, and any other value creates the folder when it is missing.
    ''' </summary>
    Private Sub L_EXCEL(ByVal _ba As String)

        Dim iDATEN As Integer

        ' With neither export kind ticked, Excel is ticked here, so from this point on at least
        ' one kind is selected.
        If Not tsm_EXART_EXCEL.Checked And Not tsm_EXART_PDF.Checked Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If Not tsm_EXART_EXCEL.Checked And Not tsm_EXART_PDF.Checked Then

            ' Messages are built by clearing ASKText and storing keyed entries with PutItemID: T0
            ' to T5 are text lines, B0 to B5 are buttons, and BI is a single letter. Unused slots
            ' are set to empty strings, and DollarStatus is reset to 0 before ASK shows the
            ' dialog.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Es ist keine Exportart definiert [weder Excel noch PDF]!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            ASK()

            tsm_OPTIONEN.ShowDropDown()
            tsm_EXART.ShowDropDown()

            Exit Sub
        End If

        ' I__ is a running row number; every other column holds text that is already formatted.
        ' POS gets G_DROZ, LVM the quantity, DIM the unit, KTE the text, PST the STD_VOR value,
        ' EPK the plan price, GP_ the line or total price, and ART the position-kind description.
        Dim dtPosAnz As New DataTable
        dtPosAnz.TableName = "POANZ"
        dtPosAnz.Columns.Add("I__", GetType(Integer))
        dtPosAnz.Columns.Add("POS", GetType(String))
        dtPosAnz.Columns.Add("LVM", GetType(String))
        dtPosAnz.Columns.Add("DIM", GetType(String))
        dtPosAnz.Columns.Add("KTE", GetType(String))
        dtPosAnz.Columns.Add("PST", GetType(String))
        dtPosAnz.Columns.Add("EPK", GetType(String))
        dtPosAnz.Columns.Add("GP_", GetType(String))
        dtPosAnz.Columns.Add("ART", GetType(String))


        Dim dcKABPOS As Odbc.OdbcCommand
        dcKABPOS = New Odbc.OdbcCommand

        dcKABPOS.Parameters.Clear()
        Try
            dcKABPOS.Connection = cnnPGMKAIBS
            ' The loop relies on OZ order to place each stage heading before the positions that
            ' follow it, and to close a subtotal when the next stage row appears. Only rows whose
            ' OZ sorts after the fixed key bound below are read.
            dcKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
            dcKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            dcKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            dcKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
            dcKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = dcKABPOS
            'ODBC-Dataadapter füllt die Positionen in das Datatable (dtKABPOS)
            dtKABPOS = New DataTable
            ' dtKABPOS is replaced by a new table on each call, so rows from an earlier run never
            ' mix in.
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            ' A read failure is reported and the method ends; the Finally block still disposes the
            ' command, because Finally runs on Exit Sub.
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            dcKABPOS.Dispose()
        End Try

        ' Called with EIN before the loop that advances UPB once per source row, and with AUS
        ' after it.
        L_PB_ANZ("EIN", HITS)

        Dim IND_OZ_LETZTE As String

        Dim lvm As Decimal
        Dim dim_ As String
        Dim txt As String
        Dim LNG As String
        Dim POS_ART As String
        Dim planpreis As Decimal
        Dim zielpreis As Decimal
        Dim std_Vor As String
        Dim GP As Decimal
        Dim GP_ST As Decimal
        Dim GP_GES As Decimal

        Dim LNG_anz As Integer

        Dim LAUF_ZEILE As Integer
        Dim i As Integer

        IND_OZ_LETZTE = ""
        lvm = 0
        dim_ = ""
        txt = ""
        LNG = ""
        POS_ART = ""

        planpreis = 0
        zielpreis = 0
        std_Vor = ""
        GP = 0
        GP_ST = 0
        GP_GES = 0

        LNG_anz = 0

        LAUF_ZEILE = 0
        i = 0

        'Daten müssen von der Tabelle KABPOS kommen, sortieren nach OZ Feld

        For iDATEN = 0 To dtKABPOS.Rows.Count - 1
            ' LAUF_ZEILE grows by one per source row and by one more for each inserted sum or
            ' blank row, so I__ stays unique and ascending.
            LAUF_ZEILE = LAUF_ZEILE + 1
            UPB.PerformStep()

            Dim drPosi As DataRow = dtKABPOS.Rows(iDATEN)

            LNG_anz = dtKABPOS.Rows.Count

            ' G_DROZ, one of the BAR_Global fields handed to KAS113_LSHIFT together with the row's
            ' OZ, is the value the rows below put into POS.
            KAS113_LSHIFT(dtKABPOS.Rows(iDATEN)("OZ"), BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND, BAR_Global.G_DROZ)

            ' The status text is refreshed every 100 rows, skipping row 0: for example, at iDATEN
            ' = 200 it reads "200 von 950" for 950 rows.
            i = iDATEN Mod 100

            If i = 0 And iDATEN > 0 Then
                iBS_SetStatusText("Einlesen der Positionen ['" & CStr(iDATEN) & "' von'" & CStr(LNG_anz) & "'] aktiv...")
                Me.Refresh()
            End If

            IND_OZ_LETZTE = iBSStr(dtKABPOS.Rows(iDATEN).Item("OZ"))
            ' TEXT is trimmed and its line breaks become spaces, so each text fits on one grid
            ' line.
            txt = iBSStr(dtKABPOS.Rows(iDATEN).Item("TEXT")).Trim.Replace(vbCrLf, " ")
            txt = txt.Replace(vbCrLf, " ")
            LNG = iBSStr(dtKABPOS.Rows(iDATEN).Item("LANG")).Trim

            '=================================================================================
            'Checken, ob Zeile Stufentext oder Position
            If iBSBool(dtKABPOS.Rows(iDATEN).Item("KZ_STUFE")) Then
                'Stufentext
                If GP_GES = 0 Then

                    ' A heading with no preceding total, such as the first stage or a stage after
                    ' positions summing to 0, gets no Summe row.
                    dtPosAnz.Rows.Add(LAUF_ZEILE, BAR_Global.G_DROZ, "", "", txt, "", "", "")

                Else
                    ' Closing the previous stage takes three rows: "***Summe" with the stage
                    ' subtotal, a blank separator, then the new heading. GP_GES is then reset,
                    ' while GP keeps running.
                    dtPosAnz.Rows.Add(LAUF_ZEILE, "", "", "", "***Summe", "", "", GP_GES.ToString("###,###,##0.000"), "") : LAUF_ZEILE = LAUF_ZEILE + 1

                    dtPosAnz.Rows.Add(LAUF_ZEILE, "", "", "", "", "", "", "", "") : LAUF_ZEILE = LAUF_ZEILE + 1
                    dtPosAnz.Rows.Add(LAUF_ZEILE, BAR_Global.G_DROZ, "", "", txt, "", "", "", "")
                    GP_GES = 0
                End If

            Else

                ' Position rows: values are read as decimals and shown as formatted strings, with
                ' group and decimal separators following the current culture.
                lvm = iBSDec(dtKABPOS.Rows(iDATEN).Item("LV_MENGE"))

                dim_ = iBSStr(dtKABPOS.Rows(iDATEN).Item("DIM")).Trim

                planpreis = iBSDec(dtKABPOS.Rows(iDATEN).Item("EP_KAL"))      'Die Kalkulationszeile im Projekt !
                zielpreis = iBSDec(dtKABPOS.Rows(iDATEN).Item("EP_ZIEL"))

                ' An STD_VOR of 0 is shown as an empty cell rather than "0.00".
                If iBSDec(dtKABPOS.Rows(iDATEN).Item("STD_VOR")) = 0 Then
                    std_Vor = ""
                Else
                    std_Vor = iBSDec(dtKABPOS.Rows(iDATEN).Item("STD_VOR")).ToString("###,###,##0.00")
                End If

                ' The line price uses the target price when one is set, otherwise the plan price.
                ' For example, a quantity of 3 at a target price of 0.835 gives 2.505, which
                ' rounds AwayFromZero to 2.51 rather than to the banker's 2.50.
                If zielpreis = 0 Then
                    'Im Projekt steht kein zielpreis, also planpreis nehmen
                    GP_ST = Math.Round(planpreis * lvm, 2, MidpointRounding.AwayFromZero)
                Else
                    GP_ST = Math.Round(zielpreis * lvm, 2, MidpointRounding.AwayFromZero)
                End If


                POS_ART = ""
                ' Setting DD_PA.Value moves its ActiveRow to the matching position kind, so it
                ' must come before ActiveRow is read. An NEP kind forces GP_ST to 0, so the line
                ' adds nothing to either total, and puts the kind's BEZEICHNUNG into ART.
                DD_PA.Value = iBSStr(dtKABPOS.Rows(iDATEN).Item("POSART")).Trim
                If iBSBool(DD_PA.ActiveRow.Cells("NEP").Value) Then
                    GP_ST = 0
                    POS_ART = "***NEP"
                    POS_ART = DD_PA.ActiveRow.Cells("BEZEICHNUNG").Value
                End If

                ' EPK always shows the plan price, even when GP_ST was computed from the target
                ' price.
                dtPosAnz.Rows.Add(LAUF_ZEILE, BAR_Global.G_DROZ, lvm.ToString("###,###,##0.000"), dim_, txt, std_Vor, planpreis.ToString("###,###,##0.00"), GP_ST.ToString("###,###,##0.000"), POS_ART)

                'Kumulieren des Auftragswertes
                GP_GES = GP_GES + GP_ST
                ' GP_GES is the subtotal of the current stage; GP accumulates across every stage
                ' for the grand total.
                GP = GP + GP_ST
            End If
        Next iDATEN
        ' The last Summe and the Gesamt row are always added, even with no rows read; in that case
        ' both show 0.000.
        LAUF_ZEILE = LAUF_ZEILE + 1
        dtPosAnz.Rows.Add(LAUF_ZEILE, "", "", "", "***Summe", "", "", GP_GES.ToString("###,###,##0.000"), "") : LAUF_ZEILE = LAUF_ZEILE + 1
        dtPosAnz.Rows.Add(LAUF_ZEILE, "", "", "", "***Gesamt", "", "", GP.ToString("###,###,##0.000"), "")

        L_PB_ANZ("AUS", 0)

        ' From here on the grid holds the data; the later export and the PDF text cut work on
        ' DRANZ rows.
        DRANZ.DataSource = dtPosAnz

        ' Black on white for every cell overrides any appearance the grid would otherwise give the
        ' cells.
        If tsm_SW.Checked Then
            For Each dra As UltraWinGrid.UltraGridRow In DRANZ.Rows
                For Each cll As UltraWinGrid.UltraGridCell In dra.Cells
                    cll.Appearance.ForeColor = Color.Black
                    cll.Appearance.BackColor = Color.White
                Next
            Next
        End If

        ' In panel mode, the grid is shown at a fixed size and position for editing and no file is
        ' written in this branch.
        If DRANZ_MERKER = True Then
            DRANZ_PANEL.Width = 844
            DRANZ_PANEL.Height = 565
            DRANZ_PANEL.Location = New Point(13, 9)
            DRANZ_PANEL.Show()
            DRANZ.Show()

            Me.Refresh()

            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Bearbeiten Sie jetzt die Ausgabe, dann mit OK ausgeben.")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            ASK()
        Else
            ' Only an empty TMPDIR is caught here; the message names the folder value.
            If BAR_Global.TMPDIR = "" Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Das 'TMP' Verzeichnis '" & BAR_Global.TMPDIR & "' existiert nicht!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                ASK()
                Exit Sub
            End If

            Dim Filename As String
            Dim Filename_excel As String
            Dim Filename_pdf As String

            Dim i_MON As Integer
            Dim str_mon As String
            Dim str_tag As String
            Dim str_stu As String
            Dim str_min As String

            ' TMPDIR and BENUTZER are joined without a separator, so TMPDIR must end with one for
            ' the files to land inside that folder.
            Filename = BAR_Global.TMPDIR & AppVar.BENUTZER

            Filename_excel = ""
            Filename_pdf = ""


            If _ba = "" Then
            Else

                iBS_SetStatusText("Erzeugen Eintrag in Bauakte aktiv...")
                Me.Refresh()

                i_MON = 0
                ' Month, day, hour and minute are padded to two digits by checking the string
                ' length: month 3 gives "3", length 1, so it becomes "03".
                str_mon = Now.Month
                i_MON = str_mon.Length
                If i_MON = 1 Then str_mon = 0 & str_mon

                str_tag = Now.Day
                i_MON = str_tag.Length
                If i_MON = 1 Then str_tag = 0 & str_tag

                str_stu = Now.Hour
                i_MON = str_stu.Length
                If i_MON = 1 Then str_stu = 0 & str_stu


                str_min = Now.Minute
                i_MON = str_min.Length
                If i_MON = 1 Then str_min = 0 & str_min

                Dim str_DATUM As String
                str_DATUM = Now.Year & "_" & str_mon & "_" & str_tag & "__" & str_stu & "_" & str_min


                'Jahr_monat_tag___stunde_minute
                '2013_10_22__09_00

                If Not Directory.Exists(BAUAKTE_PROJEKT) Then
                    IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
                End If

            End If

            ' The wait cursor stays on until the end of this branch, where it is set back to the
            ' arrow.
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' The cut runs before the Excel block, so when both kinds are ticked the Excel file
            ' also gets the shortened texts. nichts_machen stays True while the cells are changed.
            If tsm_EXART_PDF.Checked Then
                'Desc von Pos zu lang, müssen gekürzt werden...
                nichts_machen = True
                For Each dra As UltraWinGrid.UltraGridRow In DRANZ.Rows
                    dra.Cells("KTE").Value = dra.Cells("KTE").Value.replace(vbCrLf, " ")
                    Try
                        ' A failure in the length check or the cut is ignored for that row, which
                        ' keeps its text.
                        If dra.Cells("KTE").Value.Length > 40 Then
                            dra.Cells("KTE").Value = dra.Cells("KTE").Value.Substring(0, 40)
                        End If
                    Catch ex As Exception

                    End Try
                Next
                nichts_machen = False
            End If

            If tsm_EXART_EXCEL.Checked = True Then

                Filename_excel = Filename & ".xls"


                Try
                    ' A leftover file from an earlier run is deleted first; if that fails, the
                    ' message is shown and the export is still attempted.
                    If File.Exists(Filename_excel) Then
                        File.Delete(Filename_excel)
                    End If
                Catch ex As Exception
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" & Filename_excel & "'kann nicht geöffnet werden!")
                    PutItemID(BAR_Global.ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "F")
                    BAR_Global.DollarStatus = 0
                    ASK()
                End Try

                Try
                    iBS_SetStatusText("Starten von Excel aktiv...[-->" & Filename_excel & "]")
                    Me.Refresh()

                    ' Export or launch errors are reported with a message.
                    UltraGridExcelExporter.Export(DRANZ, Filename_excel)
                    ' Excel is started with the path as its argument only after Export has written
                    ' the file.
                    Process.Start("excel.exe", Filename_excel)
                Catch ex As Exception
                    Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                End Try
            End If

            '========================================================================================
            'PDF am Bildschirm ausgeben...
            If tsm_EXART_PDF.Checked = True Then

                Filename_pdf = Filename & ".pdf"

                Try
                    If File.Exists(Filename_pdf) Then
                        File.Delete(Filename_pdf)
                    End If
                Catch ex As Exception
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" & Filename_pdf & "'kann nicht geöffnet werden!")
                    PutItemID(BAR_Global.ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "F")
                    BAR_Global.DollarStatus = 0
                    ASK()
                End Try

                ' nichts_machen is held True for the whole PDF export and reset after the viewer
                ' step.
                Me.nichts_machen = True

                iBS_SetStatusText("Export-->PDF aktiv...[-->" & Filename_pdf & "]")
                Me.Refresh()

                Dim report As New Infragistics.Documents.Reports.Report.Report()
                Dim section As Infragistics.Documents.Reports.Report.Section.ISection = report.AddSection()
                Dim pag_nr As Infragistics.Documents.Reports.Report.Section.PageNumbering = section.PageNumbering
                ' [Page #] and [TotalPages] are tokens that the Infragistics report fills in for
                ' each page; the header also carries the form title, today's date and the
                ' A_PROJEKT value.
                pag_nr.Template = Me.Text & " - Seite [Page #] von [TotalPages] - " & Today & " - " & Me.A_PROJEKT.Value
                pag_nr.SkipFirst = False
                pag_nr.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Top
                pag_nr.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Stretch
                pag_nr.First = 1

                ' The page is always A4; tsm_QUER only switches between landscape and portrait.
                Me.UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
                If Me.tsm_QUER.Checked Then
                    Me.UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
                Else
                    Me.UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
                End If

                ' The grid is written into the report section, which must happen before Publish
                ' renders the report.
                Me.UltraGridDocumentExporter.Export(Me.DRANZ, section)

                Try
                    report.Publish(Filename_pdf, Infragistics.Documents.Reports.Report.FileFormat.PDF)

                    ' PDF_Anzeige shows the file; if Publish or the display throws, the catch
                    ' below tries Acrobat Reader directly.
                    BAR_Subs.PDF_Anzeige("A", Filename_pdf)
                Catch ex As Exception
                    Try
                        ' If Publish itself failed, this opens a path that may not exist; a second
                        ' failure leads to the message below.
                        System.Diagnostics.Process.Start("AcroRd32.exe", Filename_pdf)
                    Catch ex2 As Exception
                        BAR_Global.ASKText = ""
                        PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" & Filename_pdf & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & BAR_Global.PDFVIEWER & vbCrLf & "eingestellt!")
                        PutItemID(BAR_Global.ASKText, "T1", "")
                        PutItemID(BAR_Global.ASKText, "T2", "")
                        PutItemID(BAR_Global.ASKText, "T3", "")
                        PutItemID(BAR_Global.ASKText, "T4", "")
                        PutItemID(BAR_Global.ASKText, "T5", "")
                        PutItemID(BAR_Global.ASKText, "B0", "OK")
                        PutItemID(BAR_Global.ASKText, "B1", "")
                        PutItemID(BAR_Global.ASKText, "B2", "")
                        PutItemID(BAR_Global.ASKText, "B3", "")
                        PutItemID(BAR_Global.ASKText, "B4", "")
                        PutItemID(BAR_Global.ASKText, "B5", "")
                        PutItemID(BAR_Global.ASKText, "BI", "F")
                        BAR_Global.DollarStatus = 0
                        ASK()
                    End Try
                End Try
                Me.nichts_machen = False
            End If
            ' Clearing the status text and restoring the arrow cursor run after both export kinds,
            ' whatever their outcome.
            iBS_SetStatusText("")
            Me.Refresh()
            Windows.Forms.Cursor.Current = Cursors.Arrow

        End If

    End Sub
End Class
