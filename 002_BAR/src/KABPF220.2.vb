' Exports a grid to Excel and saves per-position factors from another grid to the KABPOS table,
' chosen on the F8 button by the DRANZ_MERKER flag. It also sums the GP__ column of the OZANZ grid
' into SUMME_IST, and loads project positions into dtKABPOS through daKABPOS. All database work
' uses the shared ODBC connection cnnPGMKAIBS, filtered by PR_FIRMA and PROJEKT_NR. Every user
' dialog is built the same way: ASKText is filled through PutItemID, DollarStatus is set to 0, ASK
' is called, and DollarStatus is then read as the result.
Imports System.IO
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports GL

Partial Friend Class KABPF220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vom Windows Form-Designer generierter Code"

#End Region

	Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click

        Dim XLDATEI As String
        Dim ZEILE As String
        Dim I As Integer
        Dim cmdDB As OdbcCommand
        Dim aRow As UltraGridRow

        ' The button takes the F8Farbe colour, is repainted, waits 100 ms and then switches to
        ' F8_FARBE_H, so each press shows a brief visible flash.
        F8.BackColor = F8Farbe

        Me.Refresh()

        System.Threading.Thread.Sleep(100)

        F8.BackColor = F8_FARBE_H

        XLDATEI = ""

        ASKText = ""

        ' The export branch clears DRANZ_MERKER when it ends, so the next F8 press runs the factor
        ' transfer unless the flag is set true again first.
        If DRANZ_MERKER = True Then


            ' The panel is sized and moved to the top-left corner of the form before the export
            ' starts.
            DRANZ_PANEL.Width = 844
            DRANZ_PANEL.Height = 565
            DRANZ_PANEL.Location = New System.Drawing.Point(0, 0)


            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & XLDATEI & "]")
            Me.Refresh()
            ' The target path is TMPDIR followed by BENUTZER and ".xls", so TMPDIR "C:\Tmp\" with
            ' BENUTZER "ABC" gives "C:\Tmp\ABC.xls".
            XLDATEI = TMPDIR & BENUTZER & ".xls"

            Try
                ' The old file is deleted first. If that throws, the user only gets a single OK
                ' dialog, and the export below is still attempted.
                If File.Exists(XLDATEI) Then
                    File.Delete(XLDATEI)
                End If
            Catch ex As Exception
                ASKText = ""
                ' In ASKText, T0 to T5 hold text lines and B0 to B5 hold button captions. Unused
                ' slots are written as empty strings.
                PutItemID(ASKText, "T0", "Die Datei '" & XLDATEI & "'kann nicht geöffnet werden!")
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
                Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & XLDATEI & "]")
                Me.Refresh()
                ' Any failure in the export or in starting Excel is caught and reported here.
                ' The panel is still hidden and the flag reset below.
                UltraGridExcelExporter.Export(DRANZ, XLDATEI)
                Dim proc As System.Diagnostics.Process
                ' The path is wrapped in Chr(34) quotes so that a path containing spaces reaches
                ' Excel as one argument.
                proc = System.Diagnostics.Process.Start("excel.exe", Chr(34) & XLDATEI & Chr(34))
            Catch ex As Exception
                ' Fehlermeldung receives the current stack trace and the exception. Control then
                ' continues to the cleanup below.
                Dim NeuerFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            End Try
            Me.iBS_SetStatusText("")
            Me.Refresh()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
            DRANZ_MERKER = False
            DRANZ_PANEL.Hide()
            DRANZ.Hide()

        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen die Faktoren jetzt in die Positionen übernommen werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            Call ASK()
            ' Any DollarStatus above 1 after the question ends the method before any row is
            ' written.
            If DollarStatus > 1 Then Exit Sub
            'OK
            I = 0
            ' Each row is activated and selected while it is written. DoEvents lets the grid
            ' repaint, and the row is then deselected.
            For Each aRow In OZANZ.Rows
                aRow.Activated = True
                aRow.Selected = True
                cmdDB = New OdbcCommand
                Try
                    With cmdDB
                        .Connection = cnnPGMKAIBS
                        .Parameters.Clear()
                        ' The placeholders are positional, so the order of the Parameters.Add
                        ' calls below (SCHUETTELN, FIRMA, PROJEKT, OZ) must match them.
                        .CommandText = "UPDATE KABPOS SET " &
                                       "SCHUETTELN = ? " &
                                       "WHERE FIRMA = ? AND " &
                                       "PROJEKT = ? AND " &
                                       "OZ = ?"
                        .Parameters.Add("SCHUETTELN", Odbc.OdbcType.Decimal).Value = iBSDec(aRow.Cells("FAK_").Value)
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = aRow.Cells("OZ__").Value
                        .CommandType = CommandType.Text
                        If .ExecuteNonQuery() > 0 Then I = I + 1
                    End With
                Catch ex As Exception
                Finally
                    ' Each row gets its own command, which is disposed here whether or not the
                    ' update succeeded.
                    If Not cmdDB Is Nothing Then cmdDB.Dispose()
                End Try
                Application.DoEvents()
                aRow.Activated = False
                aRow.Selected = False
            Next
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Faktoren wurden in '" & CStr(I) & "' Positionen übernommen.")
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
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            Call ASK()
        End If


    End Sub

    '   ******* LP - RECHNEN
    Public Sub L_RECHNEN()
        Dim IST_SUMME As Decimal
        Dim W_IST As Decimal
        Dim aRow As UltraGridRow
        IST_SUMME = 0
        W_IST = 0
        ' Cells whose value cannot be converted to Decimal, such as DBNull, throw inside the Try
        ' and are skipped. For example, 100, DBNull and 25.5 give 125.5.
        For Each aRow In OZANZ.Rows
            Try
                W_IST = aRow.Cells("GP__").Value
                IST_SUMME = IST_SUMME + W_IST
            Catch ex As Exception
            End Try
        Next
        ' SUMME_IST shows 0 when OZANZ has no rows.
        SUMME_IST.Value = IST_SUMME

    End Sub

    ' ------- L_OZ_LESEN
    Private Sub L_OZ_LESEN()
        ' ----------------- LIEST DIE DATEN FÜR OZ-INDIVIDUAL
        Dim cmd As Odbc.OdbcCommand

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        cmd = New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try

            With cmd
                .Connection = cnnPGMKAIBS
                ' The OZ condition is a comparison against the fixed string below. Rows come back
                ' with the largest GP_KAL first.
                .CommandText = "SELECT * FROM KABPOS WHERE " &
                               "FIRMA = ? AND " &
                               "PROJEKT = ? AND " &
                               "OZ > ? AND " &
                               "KZ_STUFE = ? " &
                               "ORDER BY GP_KAL DESC"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                ' This is called after the three Add calls so that the KZ_STUFE value matches the
                ' fourth placeholder.
                Call MacheCmdParameterBool(cmd, "KZ_STUFE", False)
                .CommandType = CommandType.Text
            End With

            daKABPOS.SelectCommand = cmd

            ' A new DataTable on each call keeps rows from an earlier load from building up.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' With an empty result, HITS becomes 0 and L_PB_ANZ is skipped, while Finally still
            ' disposes the command.
            If dtKABPOS.Rows.Count = 0 Then
                HITS = 0
                Exit Try
            End If

            HITS = dtKABPOS.Rows.Count

            ' L_PB_ANZ is given "EIN" and the number of rows that were loaded.
            Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        Catch ex As Exception
            ' On error, HITS keeps whatever value it had before this call.
            Dim NeuerFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Sub

End Class
