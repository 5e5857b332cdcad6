' Formats numeric columns of the OZANZ grid for Excel export, and deletes the positions marked in
' that grid, or only their cost entries or only their part item 99, after a chain of ASK dialogs.
' L_LOE_OZ counts rows whose MARK cell is True, lets the user choose a deletion mode, and suggests
' archiving via KABAR700 when more than ten rows are marked. It then walks the marked rows with a
' progress bar and a cancel flag (Loeschen_aktiv) that is checked on each row. Afterwards it
' reports how many rows succeeded and reloads the list through L_OZ_LIST, which the DD_SUNA
' dropdown also triggers when its value changes outside startup.
Option Explicit On
Imports GL

Partial Public Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Sets an Excel number format for each grid column as it is exported, matching the column key
    ''' after ToUpper so case does not matter. Keys not listed keep the exporter's default format.
    ''' Decimal places vary by column: three for LVME and VAME, four for EIN_ and FAK_, six for
    ''' BFAK, two for the rest. In a US-style locale, 1234567.891 in LVME shows as 1,234,567.891 in
    ''' Excel.
    ''' </summary>
    Private Sub OZANZ_InitializeColumn(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.InitializeColumnEventArgs) Handles UltraGridExcelExporter.InitializeColumn
        Try
            If e.Column.Key.ToUpper = "LVME" Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "VAME" Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "EPKA" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "EPZI" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "GPLV" Then
                e.ExcelFormatStr = "###,###,##0.00"
                e.Column.AutoSizeEdit = Infragistics.Win.DefaultableBoolean.True
            ElseIf e.Column.Key.ToUpper = "GPVA" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "PROZ" Then
                ' PROZ is the only format without thousands grouping.
                e.ExcelFormatStr = "##0.00"
            ElseIf e.Column.Key.ToUpper = "EIN_" Then
                e.ExcelFormatStr = "###,###,##0.0000"
            ElseIf e.Column.Key.ToUpper = "FAK_" Then
                e.ExcelFormatStr = "###,###,##0.0000"
            ElseIf e.Column.Key.ToUpper = "KOS_" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "KOSX" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "BFAK" Then
                e.ExcelFormatStr = "###,###,##0.000000"
            ElseIf e.Column.Key.ToUpper = "EP__" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "GP__" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "EPOZ" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "PREP" Then
                e.ExcelFormatStr = "###,###,##0.00"
            End If
        Catch ex As Exception
            ' Any error is passed to GL.Fehlermeldung and not rethrown, so one bad column does not
            ' abort the export from inside this handler.
            Dim x As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Deletes data for every row whose MARK cell is True. It runs in up to five dialog stages
    ''' before anything is deleted: nothing marked, choose mode, confirm a cost-only or TL-99 mode,
    ''' archive prompt for more than ten rows, then the loop and a summary. ASKText is rebuilt for
    ''' each dialog from T0–T5 text lines, B0–B5 buttons and BI. The DollarStatus checks below pair
    ''' value 1 with B0, 2 with B1 and so on.
    ''' </summary>
    Private Sub L_LOE_OZ()
        ASKText = ""
        Dim RKN As Integer = 0
        ' First pass only counts the marked rows. The count sizes the progress bar and decides
        ' whether the archive warning is shown.
        For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
            If Row.Cells("MARK").Value = True Then
                RKN = RKN + 1
            End If
        Next
        ' With no marked row, a single-button notice is shown and nothing else happens.
        If RKN = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind keine Positionen zum Löschen markiert!")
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
            Exit Sub
        End If
        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die")
        PutItemID(ASKText, "T1", "")
        ' The marked count goes into its own text line between the two halves of the question;
        ' with 3 rows marked it reads "Sollen die" / 3 / "markierten Positionen gelöscht werden?".
        PutItemID(ASKText, "T2", RKN)
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "markierten Positionen gelöscht werden?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch und markierte Positionen entfernen")
        PutItemID(ASKText, "B2", "Abbruch und markierte Positionen 'nicht' entfernen")
        PutItemID(ASKText, "B3", "Nur alle Teilleistungen der markierten Positionen löschen")
        PutItemID(ASKText, "B4", "Nur die Teilleistung '99' der markierten Positionen löschen")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ASK()
        ' The second button cancels and clears both the selection and the MARK flag of every
        ' marked row.
        If DollarStatus = 2 Then
            For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                If Row.Cells("MARK").Value = True Then
                    Row.Selected = False
                    Row.Cells("MARK").Value = False
                End If
            Next
            Exit Sub
        ElseIf DollarStatus = 3 Then
            For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                If Row.Cells("MARK").Value = True Then
                    Row.Selected = False
                End If
            Next
            Exit Sub
        End If
        ' A fourth-button choice (status 4) switches to deleting only KABEKT/KABTL entries instead
        ' of whole positions. It asks again first, and "Nein" (status 1) leaves without changes.
        Dim AnsageKosten As Boolean = False
        If DollarStatus = 4 Then
            AnsageKosten = True
            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen wirklich alle Kostenansätze der markierten Positionen gelöscht werden?")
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
            If DollarStatus = 1 Then
                Exit Sub
            End If
        End If
        ' A fifth-button choice (status 5) narrows the deletion to part item 99 only. It uses the
        ' same Nein/Ja confirmation.
        Dim nurTL99 As Boolean = False
        If DollarStatus = 5 Then
            nurTL99 = True
            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen wirklich alle Teilleistungen '99' der markierten Positionen gelöscht werden?")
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
            If DollarStatus = 1 Then
                Exit Sub
            End If
        End If
        ' Above ten marked rows, this warning applies to every mode. Status 1 ("Jetzt
        ' Archivieren") opens KABAR700 and then asks once more. Status 2 goes straight on to
        ' deletion.
        If RKN > 10 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben mehr als '10' Positionen zum Löschen markiert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Zur Ihrer eigenen Sicherheit sollten Sie vor dem Löschen das Projekt archivieren1")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK, Jetzt Archivieren")
            PutItemID(ASKText, "B1", "OK, Löschen ohne Archivieren")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                Dim NeuesFenster As New System.Windows.Forms.Form
                NeuesFenster = KABAR700
                Try
                    ' The form is disabled while the archive dialog is modal. Finally re-enables
                    ' it even if showing the dialog throws.
                    Enabled = False
                    NeuesFenster.AutoScroll = True
                    NeuesFenster.ShowInTaskbar = False
                    NeuesFenster.ShowDialog()
                    NeuesFenster.Dispose()
                Catch ex As Exception

                Finally
                    Enabled = True
                End Try
                ASKText = ""
                PutItemID(ASKText, "T0", "Möchten Sie die Positionen (oder TL) jetzt wirklich löschen?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Hinweis: Prüfen Sie ggf. im Explorer, ob die Archivierung erfolgreich war!")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Abbruch")
                PutItemID(ASKText, "B1", "OK (-->Löschen)")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                ' After archiving, "Abbruch" (status 1) leaves without deleting anything.
                If DollarStatus = 1 Then
                    Exit Sub
                End If
            End If
        End If
        ' The progress display is started with the marked count before deletion begins. UPB then
        ' steps once per marked row, and the display is closed with zero afterwards.
        Call L_PB_ANZ("EIN", RKN)
        ' Loeschen_aktiv stays True for the whole loop. Clearing it ends the loop at the next row.
        Loeschen_aktiv = True
        Call iBS_SetStatusText("Löschen der Position/TL aktiv...")
        Refresh()
        F7.Text = "F7: Abbrechen"

        ' RKN is reused as the count of rows handled successfully. It rises for each marked row
        ' and falls on each caught database error, so it feeds both the F12 counter and the final
        ' message.
        RKN = 0
        For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
            ' Pumping window messages on every row lets the form repaint and lets code run during
            ' the pump clear Loeschen_aktiv. The flag is tested straight after.
            System.Windows.Forms.Application.DoEvents()
            If Loeschen_aktiv = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Löschvorgang wurde vom Benutzer abgebrochen!")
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
                ' Leaving early keeps rows already processed as deleted. The summary then reports
                ' only those rows.
                Exit For
            End If
            If Row.Cells("MARK").Value = True Then
                UPB.PerformStep()
                RKN = RKN + 1
                F12.Text = "[" & RKN & "]"
                If AnsageKosten = False And nurTL99 = False Then
                    ' Whole-position mode: KAS113_LSHIFT splits the row's OZ__ into the shared G_
                    ' fields. G_DROZ from that call is shown in the status text. KAS113_LOEPOS
                    ' then receives the project number and the OZ__.
                    Call KAS113_LSHIFT(Row.Cells("OZ__").Value, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    Call iBS_SetStatusText("Löschen der Positionen [" & G_DROZ & "] aktiv...(" & RKN & ")")
                    Refresh()
                    Call KAS113_LOEPOS(PROJEKT_NR, Row.Cells("OZ__").Value)
                ElseIf nurTL99 = True Then
                    ' TL-99 mode deletes KABEKT rows with TL 99 first and KABTL rows with NR 99
                    ' second, both scoped to firm, project and this row's OZ.
                    Dim cmdKABEKT As New Odbc.OdbcCommand()
                    Try
                        With cmdKABEKT
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = Row.Cells("OZ__").Value
                            .Parameters.Add("TL", Odbc.OdbcType.Int).Value = 99
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                        Dim x As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                        RKN = RKN - 1
                        ' If the KABEKT delete fails, the row is uncounted and Continue For skips
                        ' the KABTL delete. KABTL is therefore only touched when KABEKT succeeded;
                        ' Finally still disposes the command.
                        Continue For
                    Finally
                        If Not cmdKABEKT Is Nothing Then
                            cmdKABEKT.Dispose()
                        End If
                    End Try
                    Dim cmdKABTL As New Odbc.OdbcCommand()
                    Try
                        With cmdKABTL
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = Row.Cells("OZ__").Value
                            .Parameters.Add("NR", Odbc.OdbcType.Int).Value = 99
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                        Dim x As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                        ' A KABTL failure also uncounts the row, even though its KABEKT rows are
                        ' already deleted. With 12 rows marked and one such failure, the summary
                        ' reports 11.
                        RKN = RKN - 1
                    Finally
                        If Not cmdKABTL Is Nothing Then
                            cmdKABTL.Dispose()
                        End If
                    End Try
                Else
                    ' Cost-only mode uses the same two-step order and error handling as the TL-99
                    ' branch, but without a TL/NR filter. All KABEKT and KABTL entries of the OZ
                    ' are removed.
                    Dim cmdKABEKT As New Odbc.OdbcCommand()
                    Try
                        With cmdKABEKT
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = Row.Cells("OZ__").Value
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                        Dim x As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                        RKN = RKN - 1
                        Continue For
                    Finally
                        If Not cmdKABEKT Is Nothing Then
                            cmdKABEKT.Dispose()
                        End If
                    End Try
                    Dim cmdKABTL As New Odbc.OdbcCommand()
                    Try
                        With cmdKABTL
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = Row.Cells("OZ__").Value
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                        Dim x As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                        RKN = RKN - 1
                    Finally
                        If Not cmdKABTL Is Nothing Then
                            cmdKABTL.Dispose()
                        End If
                    End Try
                End If
            End If
        Next
        ' Progress display, F7 caption and the cancel flag are reset before the summary. This also
        ' happens when the loop was cancelled.
        Call L_PB_ANZ("AUS", 0)
        F7.Text = "F7: Ende"
        Loeschen_aktiv = False
        ' The summary wording follows the chosen mode and always uses RKN, the count of rows that
        ' succeeded.
        If AnsageKosten = False And nurTL99 = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden " & RKN & " Positionen gelöscht!")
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
        ElseIf nurTL99 = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden bei " & RKN & " Positionen die Teilleistung '99' gelöscht!")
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
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden bei " & RKN & " Positionen die Kostenansätze gelöscht!")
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
        End If
        F12.Text = "F12: Löschen"
        ' The grid is reloaded afterwards, so deleted positions disappear and MARK flags come back
        ' as the list provides them.
        Call L_OZ_LIST()
    End Sub
    ''' <summary>
    ''' On entering the search-variant dropdown, AKFE is set to "SUNA" and a usage hint, including
    ''' the Alt+Down shortcut, is shown in the status bar.
    ''' </summary>
    Private Sub DD_SUNA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_SUNA.Enter
        AKFE = "SUNA"
        Call iBS_SetStatusText("Wählen Sie die Suchvariante...[Tip: Die Tastenkombination 'ALT+Pfeil runter aktiviert die komplette Liste.]")
        If StartMerker = True Then
            Exit Sub
        End If
    End Sub
    Private Sub DD_SUNA_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_SUNA.ValueChanged
        ' While StartMerker is True the change is ignored. Setting the dropdown value during
        ' initialisation therefore does not reload the list.
        If StartMerker = True Then
            Exit Sub
        End If
        ' Any user change of the search variant reloads OZANZ through L_OZ_LIST.
        Call L_OZ_LIST()
    End Sub
End Class
