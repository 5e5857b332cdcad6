' Menu, button and export handlers for this form, all on the UI thread. The window-reset and
' option items resize the form and grids, keep one of five option items checked and reload the
' list through L_OZ_LIST. F8 does one of two jobs, chosen by DRANZ_MERKER. When the flag is set,
' F8 writes the DRANZ grid to an Excel file in TMPDIR and opens it. Otherwise F8 saves through
' L_SPEICHERN. The export menu sets the flag to True only when the user picks the third answer in
' its dialog, and F8 sets it back to False after the grid export, so the next click saves again.
Imports System.Threading
Imports GL
Imports iBARLib

Partial Friend Class KABPU220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        ' While StartMerker is set, the reset does nothing.
        If StartMerker Then Exit Sub
        X_POS = 0
        Y_POS = 0
        ' Resets the form to 1200 by 800 at the top left of the desktop, with the vertical
        ' splitter at 890 pixels.
        Me.Width = 1200
        Me.Height = 800
        SPLITTER_VER.SplitterDistance = 890
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        ozanz_zh = 25
        dranz_zh = 25
        ' Any exception while setting the active row height is swallowed, so a grid without a
        ' usable active row does not stop the reset.
        Try
            OZANZ.ActiveRow.Height = ozanz_zh
        Catch ex As Exception
        End Try
        Try
            DRANZ.ActiveRow.Height = dranz_zh
        Catch ex As Exception
        End Try
        ' The layout is applied only after both row heights are set.
        L_SETZE_VG()
    End Sub

    Private Sub tsm_08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_08.Click
        ' Clicking an item that reads unchecked sets it checked again and does not reload the
        ' list, so clicking the current choice does not turn it off.
        If Not tsm_08.Checked Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        ' The other four items are cleared so that only this one stays checked, then the list is
        ' rebuilt for the new choice.
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_OZ_LIST()
        ' Reopening both dropdowns keeps the menu open after the click.
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_09.Click
        If Not tsm_09.Checked Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_10.Click
        If Not tsm_10.Checked Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_11.Click
        If Not tsm_11.Checked Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_12.Click
        If Not tsm_12.Checked Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_EXART_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click
        ' The tooltip follows the item's checked state at the time of the click.
        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub B_FONT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_FONT.Click
        ' The font size cycles through 10, 12 and 8, and the button text always names the next
        ' size. For example, with the text "Font 10" the size becomes 10 and the button then shows
        ' "Font 12". Any other text gives size 8.
        If B_FONT.Text = "Font 10" Then
            LANG.Font = New Drawing.Font("Microsoft Sans Serif", 10, System.Drawing.FontStyle.Regular)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" Then
            LANG.Font = New Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Regular)
            B_FONT.Text = "Font 8"
        Else
            LANG.Font = New Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular)
            B_FONT.Text = "Font 10"
        End If
    End Sub

    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click
        Dim excelFilename As String = ""
        ' When set, F8 exports the DRANZ grid instead of saving.
        If DRANZ_MERKER Then
            Cursor.Current = Cursors.WaitCursor
            DRANZ_PANEL.Width = 844
            DRANZ_PANEL.Height = 565
            DRANZ_PANEL.Location = New Point(0, 0)
            iBS_SetStatusText("Starten von Excel aktiv...[-->" & excelFilename & "]")
            Refresh()
            ' The file name is built from TMPDIR and the user name, so each user overwrites their
            ' own previous export.
            excelFilename = TMPDIR & AppVar.BENUTZER & ".xls"
            Try
                If System.IO.File.Exists(excelFilename) = True Then
                    System.IO.File.Delete(excelFilename)
                End If
            Catch ex As Exception
                ' ASK reads its texts T0 to T5, buttons B0 to B5 and the BI value from ASKText.
                ' DollarStatus is reset to 0 before the call.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & excelFilename & "'kann nicht geöffnet werden!")
                PutItemID(ASKText, "T1", "Die Datei '" & excelFilename & "'kann nicht geöffnet werden!")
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
            ' An exception from the export or from starting Excel is caught and shown as a
            ' message. The cleanup below always runs.
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & excelFilename & "]")
                Refresh()
                UltraGridExcelExporter.Export(DRANZ, excelFilename)
                ' öffnen dieser Excel-Datei (muss ja auch nicht sein, oder?) 
                Process.Start("excel.exe", """" & excelFilename & """")
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Export nach '" & excelFilename & "' ist fehlgeschlagen!")
                PutItemID(ASKText, "T1", ex.Message)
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
            iBS_SetStatusText("")
            Refresh()
            Cursor.Current = Cursors.Arrow
            ' Clearing the flag and hiding the panel and grid sends the next F8 click back to
            ' saving.
            DRANZ_MERKER = False
            DRANZ_PANEL.Hide()
            DRANZ.Hide()
        Else
            ' The button turns to F8Farbe and the form is redrawn. The 100 ms pause keeps that
            ' colour visible before L_SPEICHERN blocks the UI thread, and afterwards the button
            ' changes to F8_FARBE_H.
            F8.BackColor = F8Farbe
            Refresh()
            System.Threading.Thread.Sleep(100)
            L_SPEICHERN()
            F8.BackColor = F8_FARBE_H
        End If
    End Sub

    Private Sub tsm_FUNKTIONEN_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FUNKTIONEN.MouseEnter

        ' The menu label reflects which export kinds are checked. If neither is checked, the label
        ' keeps its previous text.
        If tsm_EXART_PDF.Checked And tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If

    End Sub

    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        ' The flag is cleared first, so only the third dialog answer below leaves F8 in
        ' grid-export mode.
        DRANZ_MERKER = False
        ' With no project set, L_EXCEL is called without a project and no question is asked.
        If BAUAKTE_PROJEKT = "" Then
            L_EXCEL("")
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die Positionen mit den Abgabebeträgen zusätzlich in der Bauakte gespeichert werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", BAUAKTE_PROJEKT)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Nein")
            PutItemID(ASKText, "B2", "Ausgabe bearbeiten")
            PutItemID(ASKText, "B3", "Abbruch")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' A status of 1 passes the project to L_EXCEL, and 2 exports without it. A status of 3
            ' also exports without it but first sets DRANZ_MERKER, so F8 later exports the grid to
            ' Excel. Any other value, including 0, ends without an export.
            If DollarStatus = 1 Then
                L_EXCEL(BAUAKTE_PROJEKT)
            ElseIf DollarStatus = 2 Then
                L_EXCEL("")
            ElseIf DollarStatus = 3 Then
                DRANZ_MERKER = True
                L_EXCEL("")
            Else
                Exit Sub
            End If
        End If
    End Sub

End Class
