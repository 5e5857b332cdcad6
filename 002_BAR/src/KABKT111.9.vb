' Partial-class event handlers for a form that exports the KTANZ grid, opens an info window, fills
' client address data from an address lookup, and styles its function keys and input fields.
' Export runs through L_EXCEL: it writes an .xls file, a .pdf file or both into TMPDIR under the
' user's name and opens each file it exported. B_BAUHERR1_Click picks an address through one of
' two dialogs, reads the GLADRES and FIPERS rows for it, and copies the values into the AG_
' fields, H_BEZ1/H_BEZ2 and KDNR. Several handlers share form state such as ebene (switched from 1
' to 2 through L_SCHALTEN on first edit), StartMerker, DollarStatus and AKT_FELD.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Reports
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports Aloaha.ZUGFeRD
Imports System.Runtime.InteropServices
Imports BAR.AppVar
Imports GL

Partial Friend Class KABKT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The toolbar button tsb_DRUCK, the key F11 and the menu item tsm_EXCEL all lead to the same
    ''' export routine, L_EXCEL.
    ''' </summary>
    Private Sub tsb_DRUCK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_DRUCK.Click
        L_EXCEL()
    End Sub

    Private Sub F11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F11.Click
        L_EXCEL()
    End Sub

    Private Sub tsm_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.Click
        L_EXCEL()
    End Sub

    ''' <summary>
    ''' Exports KTANZ according to the tsm_EXART_EXCEL and tsm_EXART_PDF choices, and runs both
    ''' exports when both are checked. Each export deletes the old file, writes the new one and
    ''' opens it.
    ''' </summary>
    Private Sub L_EXCEL()

        ' With no TMPDIR value, only the message built in ASKText is shown and nothing is
        ' exported. This happens before the wait cursor is set, so no cursor has to be restored.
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
            ' DollarStatus is cleared before ASK is called, the same way as every other ASK call
            ' in this file.
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ' No separator is inserted, so TMPDIR must already end with one. For example, TMPDIR
        ' "C:\Tmp\" and BENUTZER "U1" give "C:\Tmp\U1", then "C:\Tmp\U1.xls" and "C:\Tmp\U1.pdf".
        Dim Dateiname As String = TMPDIR & BENUTZER
        Dim P_EXCEL As String = ""
        Dim P_PDF As String = ""

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' With tsm_SW checked, every cell is forced to black on white before export. L_HOLE_KT is
        ' then called at the end of this method, under the same check.
        If tsm_SW.Checked = True Then
            Dim KTRow As UltraGridRow
            Dim KTCell As UltraGridCell

            For Each KTRow In KTANZ.Rows
                For Each KTCell In KTRow.Cells
                    KTCell.Appearance.ForeColor = Color.Black
                    KTCell.Appearance.BackColor = Color.White
                Next
            Next
        End If

        ' If neither format is checked, Excel is checked, so at least one export always runs.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked = True Then

            P_EXCEL = Dateiname & ".xls"
            Try
                ' The old file is deleted first so the export writes a new file. If the delete
                ' fails, the message is shown and execution still continues into the export.
                If System.IO.File.Exists(P_EXCEL) = True Then
                    System.IO.File.Delete(P_EXCEL)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & P_EXCEL & "'kann nicht geöffnet werden!")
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

            ' Any error from the grid export or from starting Excel is caught and reported.
            Try
                Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & P_EXCEL & "]")
                Me.Refresh()
                UltraGridExcelExporter.Export(KTANZ, P_EXCEL)
                ' The path is wrapped in quotes so Excel receives it as one argument even when it
                ' contains spaces.
                System.Diagnostics.Process.Start("excel.exe", """" & P_EXCEL & """")
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            End Try
        End If

        If tsm_EXART_PDF.Checked = True Then
            P_PDF = Dateiname & ".pdf"
            Try
                If System.IO.File.Exists(P_PDF) = True Then
                    System.IO.File.Delete(P_PDF)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & P_PDF & "'kann nicht geöffnet werden!")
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

            ' nichts_machen is True while the PDF is built and is set back to False at the end of
            ' this block.
            nichts_machen = True
            Me.iBS_SetStatusText("Export-->PDF aktiv...[-->" & P_PDF & "]")
            Me.Refresh()

            Dim rep As Report.Report = New Report.Report()
            Dim s As Report.Section.ISection = rep.AddSection()
            Dim pn As Report.Section.PageNumbering = s.PageNumbering()

            ' [Page #] and [TotalPages] are filled in per page by the report engine. For example,
            ' page 2 of 5 reads "Kostenträger - Seite 2 von 5 - ", then today's date, then
            ' PROJEKT_ANZ.
            pn.Template = "Kostenträger" & " - Seite [Page #] von [TotalPages]" & " - " & System.DateTime.Today & " - " & PROJEKT_ANZ
            ' With SkipFirst False and First 1, the footer also appears on the first page, and
            ' numbering starts at 1 there.
            pn.SkipFirst = False
            pn.Alignment.Vertical = Report.Alignment.Bottom
            pn.Alignment.Horizontal = Report.Alignment.Left
            pn.First = 1

            ' The page is always A4. Only the orientation depends on tsm_QUER: checked gives
            ' landscape, unchecked gives portrait.
            UltraGridDocumentExporter.TargetPaperSize = Report.PageSizes.A4

            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Report.PageOrientation.Portrait
            End If

            ' This export only fills section s in memory. The file is written later by
            ' rep.Publish.
            UltraGridDocumentExporter.Export(KTANZ, s)

            ' A failed publish is reported and no viewer is started. If PDF_Anzeige fails,
            ' AcroRd32.exe is started directly. Only if that fails too is the message shown.
            Dim PdfFehler As Boolean = False
            Try
                rep.Publish(P_PDF, Report.FileFormat.PDF)
            Catch ex As Exception
                PdfFehler = True
                Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            End Try

            Try
                ' PdfFehler blocks the viewer when Publish failed, so no viewer is started for a
                ' file that was never written.
                If PdfFehler = False Then PDF_Anzeige("A", P_PDF)
            Catch ex As Exception
                Try
                    System.Diagnostics.Process.Start("AcroRd32.exe", P_PDF)
                Catch ex2 As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & P_PDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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

            ' nichts_machen is only reset on this path through the PDF block.
            nichts_machen = False

        End If

        Me.iBS_SetStatusText("")
        Me.Refresh()

        ' The cursor is reset after both exports have run, whichever of them were selected.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

        If tsm_SW.Checked = True Then
            L_HOLE_KT()
        End If

    End Sub

    ''' <summary>
    ''' Reopening tsm_OPTIONEN and then its submenu tsm_EXART keeps the menu open after a format is
    ''' chosen. The outer menu must be shown first so the submenu can open.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click

        ' UTOOLTIP is turned on or off to match the checked state of the menu item, then the
        ' options menu is reopened.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Reads the global settings row to set PROGRAMM_INFO, then opens an ANZINFO window owned by
    ''' this form.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click

        Dim ProKatCmd As New OdbcCommand
        Dim DRVOR As String = ""

        ProKatCmd.Parameters.Clear()

        Try
            ProKatCmd.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the parameters below must be added in the same
            ' order as the ? marks. Their names do not bind them.
            ProKatCmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ProKatCmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            ProKatCmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            ProKatCmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = ProKatCmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            DRVOR = ""
            ' Without a KAVOR row for PROGRAMM "GLOBAL" and BENUTZER "ALLE", a message is shown
            ' and the info window is not opened.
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
                ' Exit Sub inside the Try still runs the Finally, so the command is disposed on
                ' this path too.
                Exit Sub
            Else
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                ' Only the first row is used. The INFO item is trimmed before "\Kostenträger" is
                ' appended, so an item of "D:\Info " gives "D:\Info\Kostenträger".
                PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\Kostenträger"
            End If

        Catch ex As Exception
        Finally
            If Not ProKatCmd Is Nothing Then
                ProKatCmd.Dispose()
            End If
        End Try

        Dim anz As New ANZINFO
        ' As an owned form, the window is tied to this form while remaining modeless.
        Me.AddOwnedForm(anz)
        anz.ShowInTaskbar = True
        anz.Text = "Kostenträger"

        Try
            anz.Show()
            anz.Activate()
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try


    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Lets the user pick an address, then fills the client fields from GLADRES and the customer
    ''' number from FIPERS.
    ''' </summary>
    Private Sub B_BAUHERR1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_BAUHERR1.Click

        ' Does nothing while StartMerker is True.
        If StartMerker = True Then
            Exit Sub
        End If

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        Dim iBauherrNr As Integer = 0

        ' If VerboteneVarianten contains "002", the PASUCH dialog is used and its result comes
        ' back through DollarStatus. Otherwise GLADRESSEN is used and its result comes back
        ' through RueckdrGLADRES.
        If VerboteneVarianten.IndexOf("002") >= 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim Adressen As New PASUCH()
            Adressen.ShowInTaskbar = False
            Try
                ' The form is disabled while the dialog runs, and the Finally enables it again
                ' even if ShowDialog throws.
                Me.Enabled = False
                Adressen.ShowDialog()
                Adressen.Dispose()
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
            ' DollarStatus is read and then reset to 0 so that the value is not read again by
            ' later code.
            iBauherrNr = DollarStatus
            DollarStatus = 0
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim Adressen As GLADRESSEN = Nothing
            Try
                Adressen = New GLADRESSEN()
                Adressen.EinMitRueckgabe = True
                Adressen.EinReiter = ""
                ' iBauherrNr is still 0 at this point, so EinRueckIDENT is set to 0.
                Adressen.EinRueckIDENT = iBauherrNr
                If Adressen.ShowDialog() = DialogResult.OK Then
                    ' Only an OK result is taken, and the first column of the returned row is used
                    ' as the address number.
                    iBauherrNr = iBSInt(Adressen.RueckdrGLADRES.ItemArray(0))
                End If

            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
                If Not Adressen Is Nothing Then
                    Adressen.Close()
                    Adressen.Dispose()
                End If
            End Try
        End If

        ' A cancelled or empty selection leaves 0, and the method ends without changing any field.
        If iBauherrNr = 0 Then
            Exit Sub
        End If

        Dim GLAdrCmd As New OdbcCommand

        Try
            GLAdrCmd.Parameters.Clear()
            GLAdrCmd.Connection = cnnPGMDBIBS
            GLAdrCmd.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            GLAdrCmd.Parameters.Add("IDENT", OdbcType.Int).Value = iBauherrNr
            GLAdrCmd.CommandType = CommandType.Text
            daGLADRES.SelectCommand = GLAdrCmd

            ' A new DataTable is created so no rows from an earlier selection remain.
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)

            If dtGLADRES.Rows.Count = 0 Then
                ' An address number with no GLADRES row sets DollarStatus to -1 and leaves every
                ' field unchanged.
                DollarStatus = -1
                Exit Sub
            End If

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not GLAdrCmd Is Nothing Then
                GLAdrCmd.Dispose()
            End If
        End Try

        '---Weitere noetige Felder holen
        AG_NAME1.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
        AG_NAME2.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim
        AG_STR.Value = iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim
        AG_PLZ.Value = iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim
        AG_ORT.Value = iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
        AG_NAME3.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim
        AG_NAME4.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim

        ' H_BEZ1 takes NAME1 when it is empty or holds "????". H_BEZ2 takes NAME2 only when it is
        ' empty. Any other existing text in these fields is kept.
        If H_BEZ1.Value = "" Or H_BEZ1.Value = "????" Then
            H_BEZ1.Value = AG_NAME1.Value
        End If

        If H_BEZ2.Value = "" Then
            H_BEZ2.Value = AG_NAME2.Value
        End If

        ' Negative numbers pass the earlier check against 0 but skip this lookup. For example,
        ' address 4711 looks up FIPERS with IDENT_ADRESSE 4711 and KTOA "D".
        If iBauherrNr > 0 Then
            Dim ProKatCmd2 As New OdbcCommand
            Try
                ProKatCmd2.Parameters.Clear()
                ProKatCmd2.Connection = cnnPGMDBIBS
                ProKatCmd2.CommandText = "SELECT * FROM FIPERS WHERE IDENT_ADRESSE = ? AND KTOA = ?"
                ProKatCmd2.Parameters.Add("IDENT_ADRESSE", OdbcType.Int).Value = iBauherrNr
                ProKatCmd2.Parameters.Add("KTOA", OdbcType.Char).Value = "D"
                ProKatCmd2.CommandType = CommandType.Text
                daFIPERS.SelectCommand = ProKatCmd2
                dtFIPERS = New DataTable
                daFIPERS.Fill(dtFIPERS)
                ' When no FIPERS row matches, KDNR keeps its previous value. A failed query is
                ' ignored in the same way.
                If dtFIPERS.Rows.Count > 0 Then
                    KDNR.Value = iBSInt(dtFIPERS.Rows(0).Item("KTO"))
                End If
            Catch ex As Exception
            Finally
                If Not ProKatCmd2 Is Nothing Then
                    ProKatCmd2.Dispose()
                End If
            End Try
        End If

    End Sub

    ''' <summary>
    ''' While StartMerker is True, a change of the checked state does not run L_SCHRIST and does not
    ''' reopen the menu.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then
            Exit Sub
        End If
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Holds the bold key font between MouseEnter and MouseLeave. It is Nothing whenever no key is
    ''' hovered.
    ''' </summary>
    Private FTAfxFettKey As System.Drawing.Font = Nothing

    ''' <summary>
    ''' Creates the bold font, size 8 in FTAfx, on the first call after it was freed, and returns
    ''' the cached font on later calls.
    ''' </summary>
    Private Function L_FTAfxFettKey() As System.Drawing.Font
        If FTAfxFettKey Is Nothing Then
            FTAfxFettKey = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        End If
        Return FTAfxFettKey
    End Function

    ''' <summary>
    ''' Hovering makes the key bold and gives it focus, so Enter acts on the hovered key. All keys
    ''' share one bold Font object, freed when the mouse leaves the key.
    ''' </summary>
    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = L_FTAfxFettKey()
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
        ' The key is switched back to FTAf0 before the bold font is disposed, so the control never
        ' holds a disposed font. The same order is used for F6, F7, F8, F11 and F12.
        If FTAfxFettKey IsNot Nothing Then FTAfxFettKey.Dispose() : FTAfxFettKey = Nothing
    End Sub

    Private Sub F6_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs
        F6.Font = L_FTAfxFettKey()
        F6.Focus()
    End Sub

    Private Sub F6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi
        F6.Font = FTAf0
        If FTAfxFettKey IsNot Nothing Then FTAfxFettKey.Dispose() : FTAfxFettKey = Nothing
    End Sub

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = L_FTAfxFettKey()
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
        If FTAfxFettKey IsNot Nothing Then FTAfxFettKey.Dispose() : FTAfxFettKey = Nothing
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = L_FTAfxFettKey()
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
        If FTAfxFettKey IsNot Nothing Then FTAfxFettKey.Dispose() : FTAfxFettKey = Nothing
    End Sub

    Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = L_FTAfxFettKey()
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
        If FTAfxFettKey IsNot Nothing Then FTAfxFettKey.Dispose() : FTAfxFettKey = Nothing
    End Sub

    Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = L_FTAfxFettKey()
        F12.Focus()
    End Sub

    Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
        If FTAfxFettKey IsNot Nothing Then FTAfxFettKey.Dispose() : FTAfxFettKey = Nothing
    End Sub

    ''' <summary>
    ''' Switches ebene from 1 to 2 through L_SCHALTEN on first entry, highlights the field, shows
    ''' its hint and records it in AKT_FELD.
    ''' </summary>
    Private Sub Leitweg_ID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Leitweg_ID.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        Leitweg_ID.Appearance.ForeColor = FARBE_AKT_V
        Leitweg_ID.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Leitweg ID des AG für XRechnungen.")
        Me.Refresh()
        AKT_FELD = "Leitweg_ID"
    End Sub

    Private Sub Leitweg_ID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Leitweg_ID.KeyDown
        ' Up moves to PROZENT, while Down and Enter move to Bestellnummer. KeyValue 127 clicks F7.
        ' Right, Left, PageDown, Home and End are matched but do nothing.
        Select Case e.KeyValue
            Case Keys.Up
                PROZENT.Focus()
            Case Keys.Down
                Bestellnummer.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Bestellnummer.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colours and clears the status text. AKT_FELD is left as it is.
    ''' </summary>
    Private Sub Leitweg_ID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Leitweg_ID.Leave
        Leitweg_ID.Appearance.ForeColor = FARBE_ANZ_V
        Leitweg_ID.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Follows the same steps as Leitweg_ID_Enter: the ebene switch, the highlight, the status hint
    ''' and AKT_FELD.
    ''' </summary>
    Private Sub Bestellnummer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bestellnummer.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        Bestellnummer.Appearance.ForeColor = FARBE_AKT_V
        Bestellnummer.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Bestellnummer des AG für XRechnungen.")
        Me.Refresh()
        AKT_FELD = "Bestellnummer"
    End Sub

End Class
