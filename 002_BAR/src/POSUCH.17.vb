' Deletes the TL 99 entries, which the dialog text calls Bieterpreise, from KABEKT and KABTL for
' the positions marked in the OZANZ grid, and fills the project-type toolstrip combo from KABPOA.
' The delete handler counts the marked rows, asks for confirmation through ASK, then walks the
' grid once. For each marked row it passes the OZ to KAS113_LSHIFT, reads the G_ values and
' queries and deletes by firm, project and OZ over the shared connection cnnPGMKAIBS. Each removed
' TL 99 adds a line to the in-memory PROTO table, which ends up in a per-user text file opened in
' Notepad. L_HOLE_PA loads the project types, lists them in tscb_PA and then doubles dtKABPOA so
' every type has one row keyed by its number and one keyed by its short name.
Option Strict Off
Option Explicit On

Imports GL

Partial Public Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Dim`s"

#End Region

#Region "Vom Windows Form-Designer generierter Code"

#End Region


    ''' <summary>
    ''' Nothing is deleted until the user confirms, and a position counts in dzPROTO only when a TL
    ''' 99 row was found in KABTL and its KABTL delete did not throw; for example, 3 marked rows of
    ''' which two have TL 99 and one KABTL delete fails give dzPROTO = 1 and a one-line list.
    ''' </summary>
    Private Sub B_TL99_Click(sender As Object, e As EventArgs) Handles B_TL99.Click
        Dim oCommand As Odbc.OdbcCommand
        Dim oCommand1 As Odbc.OdbcCommand
        Dim oCommand2 As Odbc.OdbcCommand

        ASKText = ""
        Dim aktANZ As Integer = 0
        ' The count is needed before anything else because it is shown in the confirmation text
        ' and passed to L_PB_ANZ.
        For Each xrowOZANZ In OZANZ.Rows
            If xrowOZANZ.Cells("MARK").Value = True Then
                aktANZ = aktANZ + 1
            End If
        Next

        If aktANZ = 0 Then
            ASKText = ""
            ' Every dialog rebuilds ASKText from empty and sets all keys T0 to T5, B0 to B5 and
            ' BI, giving unused ones an empty string; here only T0 has text and B0 is the single
            ' button.
            GL.PutItemID(ASKText, "T0", "Es sind keine Positionen markiert!")
            GL.PutItemID(ASKText, "T1", "")
            GL.PutItemID(ASKText, "T2", "")
            GL.PutItemID(ASKText, "T3", "")
            GL.PutItemID(ASKText, "T4", "")
            GL.PutItemID(ASKText, "T5", "")
            GL.PutItemID(ASKText, "B0", "OK")
            GL.PutItemID(ASKText, "B1", "")
            GL.PutItemID(ASKText, "B2", "")
            GL.PutItemID(ASKText, "B3", "")
            GL.PutItemID(ASKText, "B4", "")
            GL.PutItemID(ASKText, "B5", "")
            GL.PutItemID(ASKText, "BI", "!")
            ' DollarStatus is zeroed before each purely informative dialog, while the confirmation
            ' dialog below does not reset it and reads it right after ASK.
            DollarStatus = 0
            ASK()
        Else
            ASKText = ""
            GL.PutItemID(ASKText, "T0", "Soll bei den '" & aktANZ & "' markierten Positionen")
            GL.PutItemID(ASKText, "T1", "die TL '99' (=Bieterpreise) gelöscht werden?")
            GL.PutItemID(ASKText, "T2", "")
            GL.PutItemID(ASKText, "T3", "")
            GL.PutItemID(ASKText, "T4", "")
            GL.PutItemID(ASKText, "T5", "")
            GL.PutItemID(ASKText, "B0", "OK")
            GL.PutItemID(ASKText, "B1", "Abbruch")
            GL.PutItemID(ASKText, "B2", "")
            GL.PutItemID(ASKText, "B3", "")
            GL.PutItemID(ASKText, "B4", "")
            GL.PutItemID(ASKText, "B5", "")
            GL.PutItemID(ASKText, "BI", "?")
            ASK()
            ' The run continues only when DollarStatus is 1 or less after the two-button dialog;
            ' any higher value leaves grid and database untouched.
            If DollarStatus > 1 Then Exit Sub

            ' PROTO collects one text line per position where TL 99 was removed, and dzPROTO
            ' mirrors its row count to choose between the two closing dialogs.
            dtPROTO = New DataTable("PROTO")
            dtPROTO.Columns.Add("TEXT", GetType(String))
            dzPROTO = 0

            Loeschen_aktiv = True

            Call L_PB_ANZ("EIN", aktANZ)

            For Each xrowOZANZ In OZANZ.Rows
                ' DoEvents lets the form handle pending events between rows, so Loeschen_aktiv can
                ' be cleared during the run; a cleared flag stops before the next row and keeps
                ' the deletions already done.
                Application.DoEvents()
                If Loeschen_aktiv = False Then
                    ASKText = ""
                    GL.PutItemID(ASKText, "T0", "Der Löschvorgang wurde vom Benutzer abgebrochen!")
                    GL.PutItemID(ASKText, "T1", "")
                    GL.PutItemID(ASKText, "T2", "")
                    GL.PutItemID(ASKText, "T3", "")
                    GL.PutItemID(ASKText, "T4", "")
                    GL.PutItemID(ASKText, "T5", "")
                    GL.PutItemID(ASKText, "B0", "OK")
                    GL.PutItemID(ASKText, "B1", "")
                    GL.PutItemID(ASKText, "B2", "")
                    GL.PutItemID(ASKText, "B3", "")
                    GL.PutItemID(ASKText, "B4", "")
                    GL.PutItemID(ASKText, "B5", "")
                    GL.PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    ' Exit For skips the remaining rows, but the code after the loop still runs,
                    ' so a run cancelled before any deletion ends with the 'keine Positionen'
                    ' message.
                    Exit For
                End If

                If xrowOZANZ.Cells("MARK").Value = True Then
                    ' The progress bar advances once per marked row, whether or not that position
                    ' has a TL 99.
                    UPB.PerformStep()
                    ' The raw OZ__ value goes in, and the code reads G_DROZ afterwards for the
                    ' status and log text and G_POS to decide whether to query at all.
                    KAS113_LSHIFT(xrowOZANZ.Cells("OZ__").Value, _
                                  G_OZST5, _
                                  G_OZST4, _
                                  G_OZST3, _
                                  G_OZST2, _
                                  G_OZST1, _
                                  G_OZPOS, _
                                  G_OZIND, _
                                 G_ST5, _
                                 G_ST4, _
                                 G_ST3, _
                                 G_ST2, _
                                 G_ST1, _
                                 G_POS, _
                                 G_IND, _
                                 G_DROZ)


                    iBS_SetStatusText("Löschen der TL99 bei Position [" & G_DROZ & "] aktiv...")
                    Refresh()

                    ' Rows with an empty G_POS are skipped without a query and add nothing to
                    ' dzPROTO.
                    If G_POS <> "" Then

                        oCommand = New Odbc.OdbcCommand
                        Try
                            '> KABTL auslesen

                            With oCommand
                                .Connection = cnnPGMKAIBS
                                .Parameters.Clear()
                                ' ODBC binds the ? markers by position, so the parameters must be
                                ' added in the order FIRMA, PROJEKT, OZ, NR; the names given to
                                ' Add are not used for matching, and the same holds for both
                                ' DELETE commands below.
                                .CommandText = "SELECT OZ, NR, BEZ FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
                                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = xrowOZANZ.Cells("OZ__").Value
                                .Parameters.Add("NR", Odbc.OdbcType.Int).Value = 99
                                .CommandType = CommandType.Text
                            End With

                            daKABTL.SelectCommand = oCommand
                            dtKABTL.Clear()
                            ' dtKABTL is replaced by a fresh table for each position, so Rows(0)
                            ' below always belongs to the current OZ.
                            dtKABTL = New DataTable
                            daKABTL.Fill(dtKABTL)

                            ' The log line is added as soon as a TL 99 row is found, before the
                            ' deletes run. A failed KABTL delete is reported and its log line is
                            ' taken back, so dzPROTO counts positions where TL 99 was deleted.
                            If dtKABTL.Rows.Count > 0 Then

                                drPROTO = dtPROTO.NewRow
                                ' Only the BEZ of the first TL 99 row found goes into the log
                                ' text, trimmed after iBSStr.
                                drPROTO.Item("TEXT") = "In der Position '" & G_DROZ & "' wurde die Teilleistung '99" _
                                                       & "' (" & iBSStr(dtKABTL.Rows(0).Item("BEZ")).Trim & ") gelöscht!"
                                dtPROTO.Rows.Add(drPROTO)
                                dzPROTO = dzPROTO + 1

                                ' KABEKT is deleted before KABTL; an exception here is caught
                                ' without a message and the log line stays, so the KABTL delete is
                                ' still attempted.
                                oCommand1 = New Odbc.OdbcCommand
                                Try

                                    'KABEKT löschen...
                                    With oCommand1
                                        .Connection = cnnPGMKAIBS
                                        .Parameters.Clear()
                                        .CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ?"
                                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                        .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = xrowOZANZ.Cells("OZ__").Value
                                        .Parameters.Add("TL", Odbc.OdbcType.Int).Value = 99
                                        .CommandType = CommandType.Text
                                        .ExecuteNonQuery()
                                    End With
                                Catch ex As Exception
                                Finally
                                    If Not oCommand1 Is Nothing Then
                                        oCommand1.Dispose()
                                    End If
                                End Try

                                oCommand2 = New Odbc.OdbcCommand
                                Try

                                    'KABTL löschen...
                                    With oCommand2
                                        .Connection = cnnPGMKAIBS
                                        .Parameters.Clear()
                                        .CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
                                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                        .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = xrowOZANZ.Cells("OZ__").Value
                                        .Parameters.Add("NR", Odbc.OdbcType.Int).Value = 99
                                        .CommandType = CommandType.Text
                                        .ExecuteNonQuery()
                                    End With
                                Catch ex As Exception
                                    dtPROTO.Rows.Remove(drPROTO)
                                    dzPROTO = dzPROTO - 1
                                    Dim st As New StackTrace
                                    Dim ErrFehlermeldung As New Fehlermeldung(st, ex, False)
                                Finally
                                    If Not oCommand2 Is Nothing Then
                                        oCommand2.Dispose()
                                    End If
                                End Try

                            End If
                        Catch ex As Exception
                            ' An error in the KABTL query or in building the log line is reported
                            ' through Fehlermeldung, and the loop moves on to the next row.
                            Dim st As New StackTrace
                            Dim ErrFehlermeldung As New Fehlermeldung(st, ex, False)
                        Finally
                            If Not oCommand Is Nothing Then
                                oCommand.Dispose()
                            End If
                        End Try
                    End If
                End If
            Next

            ' Status text and progress bar are reset after the loop in every case, including a
            ' cancelled run.
            iBS_SetStatusText("")
            Refresh()
            Call L_PB_ANZ("AUS", 0)

            If dzPROTO = 0 Then
                ASKText = ""
                GL.PutItemID(ASKText, "T0", "Es sind keine Positionen mit TL = 99 vorhanden!")
                GL.PutItemID(ASKText, "T1", "")
                GL.PutItemID(ASKText, "T2", "")
                GL.PutItemID(ASKText, "T3", "")
                GL.PutItemID(ASKText, "T4", "")
                GL.PutItemID(ASKText, "T5", "")
                GL.PutItemID(ASKText, "B0", "OK")
                GL.PutItemID(ASKText, "B1", "")
                GL.PutItemID(ASKText, "B2", "")
                GL.PutItemID(ASKText, "B3", "")
                GL.PutItemID(ASKText, "B4", "")
                GL.PutItemID(ASKText, "B5", "")
                GL.PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
            Else
                ASKText = ""
                GL.PutItemID(ASKText, "T0", "Bei '" & dzPROTO & "' Positionen wurde die Teilleistung '99" _
                             & "' gelöscht!")
                GL.PutItemID(ASKText, "T1", "Sie erhalten jetzt eine entsprechende Liste.")
                GL.PutItemID(ASKText, "T2", "")
                GL.PutItemID(ASKText, "T3", "")
                GL.PutItemID(ASKText, "T4", "")
                GL.PutItemID(ASKText, "T5", "")
                GL.PutItemID(ASKText, "B0", "OK")
                GL.PutItemID(ASKText, "B1", "")
                GL.PutItemID(ASKText, "B2", "")
                GL.PutItemID(ASKText, "B3", "")
                GL.PutItemID(ASKText, "B4", "")
                GL.PutItemID(ASKText, "B5", "")
                GL.PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()

                ' The file name contains the user, so each user has their own list file, and
                ' File.CreateText overwrites the list left by an earlier run.
                Dim strFileNm As String = TMPDIR & "\TL99_" & AppVar.BENUTZER & ".txt"
                Dim objWriter As IO.StreamWriter = IO.File.CreateText(strFileNm)

                ' The header holds the current date and time and the user name followed by an
                ' empty line, and every entry below ends with CR LF.
                objWriter.Write("Löschen TL '99' (=Bieterpreise): " & Date.Now & " von: " & AppVar.BENUTZERNAME & Chr(13) & Chr(10) & Chr(13) & Chr(10))

                For Each drPROTO As DataRow In dtPROTO.Rows
                    objWriter.Write(drPROTO.Item("TEXT") & Chr(13) & Chr(10))
                Next

                objWriter.Close()

                ' Notepad is started only after the writer is closed, so it opens the complete
                ' list.
                Process.Start("notepad.exe", strFileNm)

            End If
        End If
    End Sub


    ''' <summary>
    ''' Forwards the menu click to KAS111_FASTVIEWER_CLIENT with no logic of its own.
    ''' </summary>
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub


    ''' <summary>
    ''' Reads the project types of the current PR_FIRMA and PROJEKT_NR ordered by NUMMER, fills
    ''' tscb_PA and prepares dtKABPOA with an extra KEY column; errors are reported through
    ''' Fehlermeldung and can leave the combo partly filled.
    ''' </summary>
    Sub L_HOLE_PA()
        '-----------TOOLSTREIFEN PROJEKTART-----------
        Dim oCommand As New Odbc.OdbcCommand
        Try

            With oCommand
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text
            End With

            daKABPOA.SelectCommand = oCommand
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)

            ' KEY is added after Fill, so it starts empty on every loaded row and is set in the
            ' loops below.
            dtKABPOA.Columns.Add("KEY", GetType(System.String))

            tscb_PA.Items.Clear()
            tscb_PA.ForeColor = Color.Blue

            Dim namstr As String = ""

            ' The empty first entry shifts the list so combo item i+1 matches row i of dtKABPOA as
            ' loaded.
            tscb_PA.Items.Add("")

            Dim i As Integer
            For i = 0 To dtKABPOA.Rows.Count - 1
                ' Example: NUMMER 7, BEZEICHNUNG 'Erdarbeiten ', KURZ 'EA' and NURTEXT set give
                ' '007 · Erdarbeiten (EA) (***Textposition)'; with an empty KURZ the parenthesised
                ' short name is left out.
                If iBSStr(dtKABPOA.Rows(i).Item("KURZ")).Trim = "" Then
                    namstr = iBSInt(dtKABPOA.Rows(i).Item("NUMMER")).ToString("000") & " · " & iBSStr(dtKABPOA.Rows(i).Item("BEZEICHNUNG")).Trim
                Else
                    namstr = iBSInt(dtKABPOA.Rows(i).Item("NUMMER")).ToString("000") & " · " & iBSStr(dtKABPOA.Rows(i).Item("BEZEICHNUNG")).Trim & " (" & iBSStr(dtKABPOA.Rows(i).Item("KURZ")).Trim & ")"
                End If
                ' NEP is checked first, so a row with both NEP and NURTEXT set gets only the NEP
                ' suffix.
                If iBSBool(dtKABPOA.Rows(i).Item("NEP")) = True Then
                    namstr = namstr & " (***NEP)"
                ElseIf iBSBool(dtKABPOA.Rows(i).Item("NURTEXT")) = True Then
                    namstr = namstr & " (***Textposition)"
                End If
                tscb_PA.Items.Add(namstr)
            Next

            For Each drPA As DataRow In dtKABPOA.Rows
                ' KEY takes the NUMMER value itself, not the zero-padded form shown in the combo.
                drPA("KEY") = drPA("NUMMER")
                ' BEZEICHNUNG is trimmed in the table before the copies below are made, so the
                ' copies carry the trimmed text as well.
                drPA("BEZEICHNUNG") = iBSStr(drPA("BEZEICHNUNG")).Trim
            Next

            ' The view has no sort or filter, so the rows added below go to its end, and the loop
            ' start, taken once from the loaded count, keeps dv(w) on the loaded rows; afterwards
            ' the table holds each type twice, the copies appended in reverse NUMMER order.
            Dim dv As New DataView(dtKABPOA)    'erstellt neue DataView '
            For w = dv.Count - 1 To 0 Step -1   ' For-Schleife von oben nach unten... '
                Dim rowView As DataRowView = dv(w)  ' Aktuell angesprochene Zeile abfragen '
                Dim newRow As DataRow = dtKABPOA.NewRow()   ' Neue DataRow erzeugen '
                For Each spalte As DataColumn In dtKABPOA.Columns ' Alle Spaltennamen abfragen und für alle in For-Schleife '
                    ' In a copy, the trimmed KURZ goes into KEY while the copy's own KURZ column
                    ' is not set, and a type without a short name gets a copy with an empty KEY.
                    If spalte.ColumnName = "KURZ" Then  '   Wenn Spaltenname = "KURZ"... '
                        newRow("KEY") = iBSStr(rowView(spalte.ColumnName)).Trim 'so füllen '
                    ElseIf spalte.ColumnName = "KEY" Then '   Wenn Spaltenname = "KEY"... '
                        'jetzt tun wir nichts... -> Es bleibt leer, wie erwünscht...
                    Else
                        newRow(spalte.ColumnName) = rowView(spalte.ColumnName)  '   Sonst Werte aus Originaltabelle übernehmen '
                    End If
                Next
                dtKABPOA.Rows.Add(newRow)   ' Neue Zeile zur Tabelle hinzufügen '
            Next

        Catch ex As Exception
            Dim st As New StackTrace
            Dim ErrFehlermeldung As New Fehlermeldung(st, ex, False)
        Finally
            If Not oCommand Is Nothing Then
                oCommand.Dispose()
            End If
        End Try
        '>Proj-Art Toolstripcontrolhost Hintergrundfarbe
        tscb_PA.BackColor = HeaderFarbe
    End Sub


End Class
