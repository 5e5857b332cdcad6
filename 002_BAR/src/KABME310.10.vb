' Reacts to keyboard, mouse, sort and cell-click events on the MEANZ grid, and checks in the
' database whether a sheet is active. Enter and ordinary cell clicks pass the row's trimmed ADR
' value to L_ME_AE91, while Delete and a right click go to L_ME_LOE. A click in the column
' captioned "Grafik" instead manages an image path per address. It picks a file and stores it in
' KABMED.GRAFIK, or shows or clears an existing one, keyed by PR_FIRMA, PROJEKT_NR and the row's
' ADR. Prompts are built into the shared ASKText with PutItemID, DollarStatus is reset to 0 and
' ASK() is called; where the answer matters it is read back from DollarStatus.
Imports GL
Imports GL.GLModule
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Data.Odbc

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Returns 'true' => Blatt IST aktiv
    Private Function Blatt_Aktiv(ByVal _blatt As String) As Boolean

        ' The command is created outside the Try so the Finally block can dispose it on every
        ' path, including the early Return False.
        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ?  AND BLATT = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = _blatt

            cmd.CommandType = CommandType.Text
            ' daKABMEK keeps this command as its SelectCommand after the call.
            daKABMEK.SelectCommand = cmd

            ' dtKABMEK is a shared field and is replaced on each call, so rows from any earlier
            ' query are discarded.
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)

            ' A sheet with no KABMEK row for this firm and project counts as not active.
            If dtKABMEK.Rows.Count = 0 Then
                'Blatt ist nicht aktiv
                Return False
            End If

        Catch ex As Exception
            ' The exception is only logged through Fehlermeldung and not rethrown, so execution
            ' continues to the AKTIV_KZ read after the Try block.
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try


        ' Only the first matching row decides the result, through iBSBool on AKTIV_KZ; any further
        ' rows with the same key are ignored.
        If iBSBool(dtKABMEK.Rows(0)("AKTIV_KZ")) Then
            'Blatt ist aktiv
            Return True
        Else
            'Wieder rausspringen
            Return False
        End If

    End Function

    Private Sub MEANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles MEANZ.KeyDown

        ' KeyValue is compared with numeric key codes. Only Delete, Enter and code 2 do anything;
        ' the other listed keys fall through without effect.
        Select Case e.KeyValue

            Case 46  'Entf
                ' Marking the key as handled keeps the grid from processing Delete itself, so
                ' deletion runs only through L_ME_LOE.
                e.Handled = True

                L_ME_LOE()

                Exit Sub


            Case 40  'Down
                Exit Sub

            Case 2

                cmnAnzeige.Show()

            Case 39 'Right

            Case 37 'Left

            Case 34 'PageDown

            Case 36 'Pos1

            Case 13 'Zeilenauswahl

                ' The address is saved in LetzteAdresseStrgM before L_ME_AE91 receives the same
                ' trimmed value.
                LetzteAdresseStrgM = iBSStr(MEANZ.ActiveRow.Cells("ADR").Value).Trim

                L_ME_AE91(iBSStr(MEANZ.ActiveRow.Cells("ADR").Value).Trim)

                Exit Sub

            Case 35 'End

            Case 116 'F5

            Case 117 'F6

        End Select

    End Sub

    Private Sub MEANZ_MouseDown(sender As Object, e As MouseEventArgs) Handles MEANZ.MouseDown

        Select Case e.Button

            ' A right click anywhere on the grid triggers L_ME_LOE, the same routine as the Delete
            ' key.
            Case Windows.Forms.MouseButtons.Right

                L_ME_LOE()

            Case MouseButtons.Left

        End Select


    End Sub

    ''' <summary>
    ''' Runs after any column sort change and only informs the user; the answer from ASK is not
    ''' read.
    ''' </summary>
    Private Sub MEANZ_AfterSortChange(sender As Object, e As BandEventArgs) Handles MEANZ.AfterSortChange
        ASKText = ""
        ' The prompt layout uses T0–T5 for text lines, B0–B5 for button captions and BI for the
        ' icon marker, here "I".
        PutItemID(ASKText, "T0", "Sie haben die Sortierung innerhalb einer Spalte geändert!!")
        PutItemID(ASKText, "T1", "Bitte anschließend die Sortierung wieder nach 'Adressen' aktivieren.")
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

        ' ClickCell reads DollarStatus after ASK to learn the answer, so every prompt starts it
        ' from 0.
        DollarStatus = 0

        ASK()
    End Sub

    Private Sub MEANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles MEANZ.ClickCell

        ' While StartMerker is set, clicks are ignored completely.
        If StartMerker Then Exit Sub

        If MEANZ.ActiveCell Is Nothing Then Exit Sub

        Dim FN As Integer
        Dim actRow As Integer

        Try
            ' The image column is recognised by its header caption, not by a column key.
            If MEANZ.ActiveCell.Column.Header.Caption = "Grafik" Then

                'Hole Grafikdateinamen
                If iBSStr(MEANZ.ActiveCell.Text).Trim = "" Then 'Bild weist auf kein vorhandenes Bild hin

                    'Pfad und Dateiname des Bildes auswählen!!
                    OFD.Filter = "Alle(*.*)|*.*"
                    ' In this branch the cell text is empty, so the dialog opens without a
                    ' preselected file name.
                    OFD.FileName = iBSStr(MEANZ.ActiveCell.Text).Trim
                    OFD.RestoreDirectory = True
                    OFD.CheckFileExists = True

                    If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then

                        ' The format test is a substring search on the lower-cased full path. For
                        ' example, "D:\Plan.JPG" becomes "d:\plan.jpg" and passes on ".jpg"; a
                        ' match anywhere in the path counts, not only at the end.
                        If OFD.FileName.ToLower.IndexOf(".bmp") >= 0 Then
                            'is OK
                        ElseIf OFD.FileName.ToLower.IndexOf(".jpg") >= 0 Then
                            'is OK
                        ElseIf OFD.FileName.ToLower.IndexOf(".pdf") >= 0 Then
                            'is OK
                        ElseIf OFD.FileName.ToLower.IndexOf(".png") >= 0 Then
                            'is OK
                        ElseIf OFD.FileName.ToLower.IndexOf(".gif") >= 0 Then
                            'is OK
                        Else
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Es wurde kein gültiges Grafikformat erkannt!?")
                            PutItemID(ASKText, "T1", "Gültige Grafikformate sind: bmp | jpg | png | pdf und gif!")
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
                            PutItemID(ASKText, "BI", "!")

                            DollarStatus = 0

                            ASK()
                            Exit Sub
                        End If

                        ' The cell shows the new path before the database write, so it keeps that
                        ' path even if the UPDATE fails.
                        MEANZ.ActiveCell.Value = OFD.FileName
                        Dim cmd As New OdbcCommand
                        Try
                            cmd.Connection = cnnPGMKAIBS
                            cmd.Parameters.Clear()
                            ' The UPDATE is keyed by firm, project and the row's ADR; if no row
                            ' matches, nothing changes and no error is raised.
                            cmd.CommandText = "UPDATE KABMED SET GRAFIK = ? WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                            cmd.Parameters.Add("GRAFIK", Odbc.OdbcType.VarChar).Value = OFD.FileName
                            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            cmd.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = iBSStr(MEANZ.ActiveRow.Cells("ADR").Value).Trim
                            cmd.CommandType = CommandType.Text
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
                            Windows.Forms.MessageBox.Show("Hinterlegung der Grafik an '" & iBSStr(MEANZ.ActiveRow.Cells("ADR").Value).Trim & "' fehlgeschlagen !", "Achtung !", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                        Finally
                            If Not cmd Is Nothing Then
                                cmd.Dispose()
                            End If
                        End Try


                    Else
                        ' A cancelled dialog leaves both the cell and the database unchanged.
                        Exit Sub 'nichts ausgewählt
                    End If

                Else 'Bildhinweis vorhanden
                    'Bildpfad auslesen und Anzeige anbieten

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die vorhandene Grafikdatei '" & iBSStr(MEANZ.ActiveCell.Text).Trim & "'")
                    PutItemID(ASKText, "T1", "angezeigt oder entfernt werden?")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Anzeigen")
                    PutItemID(ASKText, "B1", "Entfernen")
                    PutItemID(ASKText, "B2", "Nichts machen")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")

                    DollarStatus = 0

                    ASK()

Anfrage:

                    ' After ASK, DollarStatus selects the action: 0 cancels, 1 displays the file,
                    ' 2 removes the reference, and any other value exits.
                    Select Case DollarStatus
                        Case 0
                            Exit Sub 'Abbruch
                        Case 1
                            ' The existence check runs before any display attempt, so a missing
                            ' file never reaches Image.FromFile.
                            If Not System.IO.File.Exists(iBSStr(MEANZ.ActiveCell.Text).Trim) Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Die Grafikdatei '" & iBSStr(MEANZ.ActiveCell.Text).Trim & "'")
                                PutItemID(ASKText, "T1", "ist nicht (mehr) vorhanden!")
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
                                PutItemID(ASKText, "BI", "!")

                                DollarStatus = 0

                                ASK()

                                ' Worked case: the user answers 1, but the file has since been
                                ' deleted. The notice is shown, DollarStatus is forced to 2 and
                                ' the GoTo re-enters the Select, so Case 2 clears the stale path
                                ' in the cell and in KABMED.
                                DollarStatus = 2

                                GoTo Anfrage

                            End If

                            Try
                                ' The grid is hidden so the picture box takes its place while the
                                ' image is shown.
                                PIBOX.Show()
                                MEANZ.Hide()

                                PIBOX.Image = System.Drawing.Image.FromFile(iBSStr(MEANZ.ActiveCell.Text).Trim)

                            Catch ex As Exception
                                ' Files that Image.FromFile cannot decode end here; the error is
                                ' logged and the grid is restored without a message to the user.
                                Dim neuerError As New Fehlermeldung(New StackTrace, ex, False, "")
                                PIBOX.Hide()
                                MEANZ.Show()
                                Exit Sub
                            End Try

                            ' The modal message box keeps the image on screen until the user
                            ' dismisses it; only then are the picture box hidden and the grid
                            ' shown again.
                            Windows.Forms.MessageBox.Show("Beenden der Grafikanzeige: 'Enter' oder 'Mausklick'!", "Information", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)

                            PIBOX.Hide()
                            MEANZ.Show()

                        Case 2
                            ' Removal clears the cell first, then writes an empty GRAFIK value for
                            ' the same firm, project and address.
                            MEANZ.ActiveCell.Value = ""

                            Dim cmd As New OdbcCommand
                            Try
                                cmd.Connection = cnnPGMKAIBS
                                cmd.Parameters.Clear()
                                cmd.CommandText = "UPDATE KABMED SET GRAFIK = ? WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                                cmd.Parameters.Add("GRAFIK", Odbc.OdbcType.VarChar).Value = ""
                                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                cmd.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = iBSStr(MEANZ.ActiveRow.Cells("ADR").Value).Trim
                                cmd.CommandType = CommandType.Text
                                cmd.ExecuteNonQuery()
                            Catch ex As Exception
                                Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
                                Windows.Forms.MessageBox.Show("Löschen der Grafik an '" & iBSStr(MEANZ.ActiveRow.Cells("ADR").Value).Trim & "' fehlgeschlagen !", "Achtung !", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                            Finally
                                If Not cmd Is Nothing Then
                                    cmd.Dispose()
                                End If
                            End Try

                        Case Else
                            'nicht OK
                            Exit Sub
                    End Select

                End If

                ' Handling of the Grafik column always ends here, so row selection and L_ME_AE91
                ' run only for clicks in other columns.
                Exit Sub


            End If


        Catch exB As Exception
        End Try

        ' The empty Catch above swallows any exception from the Grafik handling, and execution
        ' then continues here with the row-selection steps.
        MEANZ.ActiveRow.Activate()
        MEANZ.ActiveRow.Selected = True

        FN = iBSInt(MEANZ.ActiveRow.Cells("FNR").Value)

        ' actRow is the active row's index in the grid's row collection, so the checks below
        ' compare it with whatever row currently sits directly above it.
        actRow = MEANZ.ActiveRow.Index


        ' The first row (index 0) has no predecessor and skips the formula checks.
        If actRow > 0 Then 'die Vorgängerzeile?

            ' Formula 22 must be chosen on its first line. If the row above also has FNR 22, its
            ' TEK must contain "=" after the first character. For example, TEK "L=5" (IndexOf 1)
            ' passes, while "=5" (IndexOf 0) or text without "=" prompts the user and stops. A row
            ' above with a different FNR is not checked.
            If FN = 22 Then
                If iBSInt(MEANZ.Rows(actRow - 1).Cells("FNR").Value) = 22 Then
                    If iBSStr(MEANZ.Rows(actRow - 1).Cells("TEK").Value).Trim.IndexOf("=") > 0 Then 'Vorgängerzeile der Formel 22 ist eine Formel!
                        'ok is alles o.k.

                    Else
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Wählen Sie bitte die erste Ansatzeile der Formel '22'!")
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

                        Exit Sub

                    End If

                End If
            End If

            ' Formula 23 gets the same first-line check against the row above.
            If FN = 23 Then
                If iBSInt(MEANZ.Rows(actRow - 1).Cells("FNR").Value) = 23 Then
                    If iBSStr(MEANZ.Rows(actRow - 1).Cells("TEK").Value).Trim.IndexOf("=") > 0 Then 'Vorgängerzeile der Formel 23 ist eine Formel!
                        'ok is alles o.k.
                    Else
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Wählen Sie bitte die erste Ansatzeile der Formel '23'!")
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

                        Exit Sub

                    End If

                End If
            End If

            ' Formula 25 gets the same first-line check against the row above.
            If FN = 25 Then
                If iBSInt(MEANZ.Rows(actRow - 1).Cells("FNR").Value) = 25 Then
                    If iBSStr(MEANZ.Rows(actRow - 1).Cells("TEK").Value).Trim.IndexOf("=") > 0 Then 'Vorgängerzeile der Formel 25 ist eine Formel!
                        'ok is alles o.k.
                    Else
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Wählen Sie bitte die erste Ansatzeile der Formel '25'!")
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

                        Exit Sub

                    End If

                End If
            End If

        End If

        ' Reached only when no formula check stopped the click; the row's trimmed ADR is passed
        ' on, as with the Enter key.
        L_ME_AE91(iBSStr(MEANZ.ActiveRow.Cells("ADR").Value).Trim)

    End Sub

End Class
