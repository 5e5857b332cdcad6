' Applies a chosen value to the marked rows of the OZANZ grid and writes it back to their KABPOS
' records. L_GR copies the DD_GR text into GRUPPE, and L_PA copies the single marked PAANZ entry
' into POSART and the NN value into NACH_NR. Both follow the same path: count the marked rows,
' build a German dialog in ASKText with PutItemID, show it with ASK and read DollarStatus, then
' reload each marked row's record by firm, project and OZ through daKABPOS, change it and call
' Update. They share daKABPOS, dtKABPOS and one ODBC command per run, and both end by calling
' L_OZ_LESEN and then L_OZ_LIST.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Friend Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Sets GRUPPE of each marked position's KABPOS record to the current DD_GR text after the user
    ''' confirms. The grid is walked twice: once only to count the marks for the question, then
    ''' again to do the writes.
    ''' </summary>
    Private Sub L_GR()
        ASKText = ""
        Dim I_ANZ As Integer = 0
        Dim STR_OZ As String
        Dim cmd As Odbc.OdbcCommand

        ' This first pass only counts the marked rows; the count appears in the confirmation text,
        ' e.g. three marks give "... in die 3 markierten Positionen ...".
        For Each row As UltraGridRow In OZANZ.Rows
            If row.Cells("MARK").Value = True Then
                I_ANZ += 1
            End If
        Next row

        ' With no marks the user only gets an OK notice and no record is read or written.
        If I_ANZ = 0 Then
            ASKText = ""
            ' Each dialog is built the same way: ASKText is cleared, then PutItemID stores text
            ' lines T0 to T5, button labels B0 to B5 and a one-letter BI code, with empty strings
            ' for unused slots.
            PutItemID(ASKText, "T0", "Sie haben keine Positionen markiert!")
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
            ' DollarStatus is reset before ASK so that the value checked afterwards comes from
            ' this dialog.
            DollarStatus = 0
            ASK()
        Else
            ASKText = ""
            ' ChrW(228) and ChrW(252) insert the umlauts ä and ü into the German text.
            PutItemID(ASKText, "T0", "Soll die ausgew" + ChrW(228) + "hlte Zuschlagsgruppe '" + DD_GR.Text + "' in die " + CStr(I_ANZ) + " markierten Positionen " & _
                      ChrW(252) + "bernommen werden?")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()

            ' A status of 2 ends the method without changes; in this dialog B1 is the Abbruch
            ' button.
            If DollarStatus = 2 Then Exit Sub

            ' The status text and Refresh make the progress message visible before the loop
            ' starts.
            iBS_SetStatusText("Zuschlagsgruppen" + ChrW(252) + "bernahme der Positionen aktiv...")
            Me.Refresh()

            STR_OZ = ""

            ' One command object serves every row and is disposed after the loop.
            cmd = New Odbc.OdbcCommand()
            ' The counter is reset so that it now tallies the rows handled in the write pass.
            I_ANZ = 0

            For Each row As UltraGridRow In OZANZ.Rows
                If row.Cells("MARK").Value = True Then
                    I_ANZ += 1
                    ' Activating the row and refreshing the form moves the grid highlight to the
                    ' position being processed.
                    row.Activated = True
                    row.Selected = False
                    Me.Refresh()

                    STR_OZ = iBSStr(row.Cells("OZ__").Value)

                    ' Parameters are cleared per row because Add appends, and the query expects
                    ' exactly three values.
                    cmd.Parameters.Clear()
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        ' ODBC binds the ? markers by position, so the parameters must be added in
                        ' the order firm, project, OZ.
                        cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = STR_OZ
                        cmd.CommandType = CommandType.Text
                        daKABPOS.SelectCommand = cmd
                        ' A fresh DataTable per row means Rows(0) below refers only to the record
                        ' of this OZ.
                        dtKABPOS = New DataTable()
                        daKABPOS.Fill(dtKABPOS)
                    Catch ex As Exception
                        ' A failed Fill is reported through GL.Fehlermeldung and processing goes
                        ' on to the row-count check.
                        Dim FE As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    End Try
                    ' With no matching record the row is deactivated and skipped; I_ANZ was
                    ' already incremented, so the final tally still counts it.
                    If dtKABPOS.Rows.Count = 0 Then
                        row.Activated = False
                        Continue For
                    End If

                    ' Only the first matched record is changed, and the displayed text of DD_GR is
                    ' what gets stored.
                    dtKABPOS.Rows(0).Item("GRUPPE") = DD_GR.Text

                    Try
                        ' Update writes the changed row back through daKABPOS; any exception
                        ' brings up the locked-record dialog.
                        daKABPOS.Update(dtKABPOS)
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Position kann nicht gespeichert werden!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "Die Position wird von einer anderen Anwendung/Benutzer gesperrt!")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Andere Anwendung verlassen und noch einmal probieren")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "F")
                        DollarStatus = 0
                        ASK()

                        ' Choosing B1 (status 2) repeats the Update once; a second failure is only
                        ' reported, and OK moves on without saving this position.
                        If DollarStatus = 2 Then
                            Try
                                daKABPOS.Update(dtKABPOS)
                            Catch ex2 As Exception
                                Dim FE As New GL.Fehlermeldung(New StackTrace, ex2, False, "")
                            End Try
                        End If
                    End Try

                Else

                End If

                ' Every row is deactivated after its turn, whether it was marked or not.
                row.Activated = False

            Next row

            ASKText = ""
            ' I_ANZ here is the number of marked rows visited in the write pass, including any
            ' skipped for lack of a record.
            PutItemID(ASKText, "T0", "Es wurden '" + CStr(I_ANZ) + "' Positionen bearbeitet!")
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

            If Not cmd Is Nothing Then cmd.Dispose()

            ' The grid is reloaded through L_OZ_LESEN and L_OZ_LIST after all writes so the
            ' changed values can be shown.
            L_OZ_LESEN()
            L_OZ_LIST()
        End If
    End Sub

    ''' <summary>
    ''' Copies one marked position type from PAANZ into POSART of each marked OZANZ position's
    ''' KABPOS record and writes the NN value into NACH_NR. Exactly one PAANZ row and at least one
    ''' OZANZ row must be marked; otherwise a notice is shown and nothing is written.
    ''' </summary>
    Private Sub L_PA()
        ASKText = ""
        Dim I_ANZ As Integer = 0
        Dim I_PNR As Integer = 0
        Dim STR_KUR As String = ""
        Dim STR_NEP As String = ""
        Dim I_NAC As Integer
        Dim STR_WHE As String
        Dim STR_OZ As String
        Dim cmd As Odbc.OdbcCommand

        'Positionsart suchen
        For Each row As UltraGridRow In PAANZ.Rows
            ' The loop keeps the PNR, KUR and NEP of the last marked row; these values are used
            ' only after the count has been checked to be exactly one.
            If row.Cells("MAR").Value = True Then
                I_ANZ += 1
                I_PNR = iBSInt(row.Cells("PNR").Value)
                STR_KUR = iBSStr(row.Cells("KUR").Value)
                STR_NEP = iBSStr(row.Cells("NEP").Value)
            End If
        Next row

        If I_ANZ = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Positionsart markiert!")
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
        Else

            ' Two or more marked types end the method after the notice, before any position is
            ' looked at.
            If I_ANZ > 1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben zuviele Positionsarten markiert!")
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

            'Positionen suchen
            I_ANZ = 0
            ' Second count, now over the positions, for the confirmation text.
            For Each row As UltraGridRow In OZANZ.Rows
                If row.Cells("MARK").Value = True Then
                    I_ANZ += 1
                End If
            Next row

            If I_ANZ = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben keine Positionen markiert!")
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
            Else
                ' The NN value is read once and written into every processed record.
                I_NAC = iBSInt(NN.Value)

                STR_WHE = ""
                ' Only when NEP is exactly "Nachtrag" does the question show an extra line, e.g.
                ' "Nachtragnummer = 4" for NN = 4; NACH_NR is written whatever NEP holds.
                If STR_NEP = "Nachtrag" Then STR_WHE = "Nachtragnummer = " + CStr(I_NAC)

                ASKText = ""
                PutItemID(ASKText, "T0", "Soll die ausgew" + ChrW(228) + "hlte Positionsart '" + CStr(I_PNR) + "/" + _
                          STR_KUR + "' in die '" + CStr(I_ANZ) + "' markierten Positionen " & _
                          ChrW(252) + "bernommen werden?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", STR_WHE)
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
                ASK()

                ' As in L_GR, status 2 is the Abbruch button and leaves without changes.
                If DollarStatus = 2 Then Exit Sub

                iBS_SetStatusText("Positionsarten" + ChrW(252) + "bernahme der Positionen aktiv...")
                Me.Refresh()

                STR_OZ = ""

                cmd = New Odbc.OdbcCommand()
                I_ANZ = 0

                For Each row As UltraGridRow In OZANZ.Rows
                    If row.Cells("MARK").Value = True Then
                        I_ANZ += 1
                        row.Activated = True
                        row.Selected = False
                        Me.Refresh()

                        STR_OZ = iBSStr(row.Cells("OZ__").Value)

                        ' Same per-row reload as in L_GR: clear the parameters, bind firm, project
                        ' and OZ in marker order, and fill a new table.
                        cmd.Parameters.Clear()
                        Try
                            cmd.Connection = cnnPGMKAIBS
                            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = STR_OZ
                            cmd.CommandType = CommandType.Text
                            daKABPOS.SelectCommand = cmd
                            dtKABPOS = New DataTable()
                            daKABPOS.Fill(dtKABPOS)
                        Catch ex As Exception
                            Dim FE As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                        End Try
                        ' Unmatched positions are skipped but remain counted in I_ANZ.
                        If dtKABPOS.Rows.Count = 0 Then
                            row.Activated = False
                            Continue For
                        End If

                        ' An empty KUR stores the numeric PNR in POSART, otherwise the KUR text:
                        ' PNR 3 with KUR "NT" stores "NT", and with an empty KUR stores 3.
                        If STR_KUR = "" Then
                            dtKABPOS.Rows(0).Item("POSART") = I_PNR
                        Else
                            dtKABPOS.Rows(0).Item("POSART") = STR_KUR
                        End If
                        ' NACH_NR is set in the same Update as POSART, so both change together or
                        ' neither does.
                        dtKABPOS.Rows(0).Item("NACH_NR") = I_NAC

                        Try
                            daKABPOS.Update(dtKABPOS)
                        Catch ex As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die Position kann nicht gespeichert werden!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "Die Position wird von einer anderen Anwendung/Benutzer gesperrt!")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "Andere Anwendung verlassen und noch einmal probieren")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "F")
                            DollarStatus = 0
                            ASK()

                            ' Status 2 retries the Update once; a second failure is only reported
                            ' through GL.Fehlermeldung.
                            If DollarStatus = 2 Then
                                Try
                                    daKABPOS.Update(dtKABPOS)
                                Catch ex2 As Exception
                                    Dim FE As New GL.Fehlermeldung(New StackTrace, ex2, False, "")
                                End Try
                            End If
                        End Try

                    Else

                    End If

                    row.Activated = False

                Next row

                ASKText = ""
                ' The reported count covers every marked position visited, including skipped ones.
                PutItemID(ASKText, "T0", "Es wurden '" + CStr(I_ANZ) + "' Positionen bearbeitet!")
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

                ' The shared command is disposed only after all rows have been handled.
                If Not cmd Is Nothing Then cmd.Dispose()

                ' The grid is reloaded through L_OZ_LESEN and then L_OZ_LIST, in the same order as
                ' at the end of L_GR.
                L_OZ_LESEN()
                L_OZ_LIST()

            End If
        End If
    End Sub

End Class
