' Applies the cost carrier chosen in CB_KTR to every address row marked in the ADANZ grid and
' writes the change to the KABMED table. L_KTR_UEB checks the selection and counts the marked
' rows. It then uses the shared BAR_Global.ASKText/ASK dialog, whose answer comes back in
' BAR_Global.DollarStatus, to proceed, to cancel and clear the marks, or to cancel and keep them.
' During the update it pumps UI messages so that clearing LoeschenAktiv can stop the run, and it
' collects one log line per row in dtPROTO. Afterwards it saves that log to a text file, opens it
' in Notepad and reloads the grid, while a separate menu click only forwards to L_MKZ_AD.
Partial Friend Class KABAD310
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Every dialog in this method is built the same way: ASKText is emptied, PutItemID fills text
    ''' slots T0–T5, button captions B0–B5 and the BI code, and ASK shows it; the caller then reads
    ''' the answer from DollarStatus.
    ''' </summary>
    Private Sub L_KTR_UEB()
        Dim strKTR As String
        Dim intPo As Int32
        Dim intZ As Int32
        Dim intCH As Int32


        ' Prüfen ob ein Kostenträger gewählt worden ist
        BAR_Global.ASKText = ""
        ' An empty combo text stops here with a message and puts focus back on the combo; no rows
        ' are counted and nothing is written.
        If CB_KTR.Text = "" Then
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sie haben keinen Kostenträger gewählt!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
            ASK()
            CB_KTR.Focus()
        Else
            'Zählen der markierten Adressen
            intZ = 0
            ' Only rows whose MAR cell is True are counted; the count is used in the confirmation
            ' text and to start the progress display.
            For Each iBSGridZeile As Infragistics.Win.UltraWinGrid.UltraGridRow In ADANZ.Rows
                If iBSGridZeile.Cells("MAR").Value = True Then
                    intZ = intZ + 1
                End If
            Next

            ' With no marked rows DollarStatus is zeroed before the info dialog and the method
            ' ends without touching the database.
            If intZ = 0 Then
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es sind keine Ansätze zur Kostenträgerübernahme markiert!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0
                ASK()
            Else
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Soll der Kostenträger:")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", CB_KTR.Text)
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "in die '" & intZ & "' markierten Adressen übernommen werden?")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Abbruch und markierte Adressen entfernen")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "Abbruch und markierte Adressen 'nicht' entfernen")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
                intCH = 0
                ASK()
                ' Status 2 clears both the MAR mark and the selection of each marked row, while
                ' status 3 only removes the selection, so the marks stay for a later run; any
                ' other status value falls through to the update.
                If BAR_Global.DollarStatus = 2 Then
                    For Each iBSGridZeile As Infragistics.Win.UltraWinGrid.UltraGridRow In ADANZ.Rows
                        If iBSGridZeile.Cells("MAR").Value = True Then
                            iBSGridZeile.Selected = False
                            iBSGridZeile.Cells("MAR").Value = False
                        End If
                    Next
                Else
                    If BAR_Global.DollarStatus = 3 Then
                        For Each iBSGridZeile As Infragistics.Win.UltraWinGrid.UltraGridRow In ADANZ.Rows
                            If iBSGridZeile.Cells("MAR").Value = True Then
                                iBSGridZeile.Selected = False
                            End If
                        Next
                    Else
                        ' Before the loop the progress display is started with the marked count,
                        ' LoeschenAktiv is raised, the F7 caption is switched to cancel, and
                        ' Refresh repaints the form so these changes show before the loop starts.
                        L_PB_ANZ("EIN", intZ)
                        LoeschenAktiv = True
                        iBS_SetStatusText("Kostenträgerübernahme aktiv...")
                        Me.Refresh()
                        F7.Text = "F7: Abbrechen"
                        ' The code is the text before a pipe minus the one character in front of
                        ' it, e.g. "4711 | Muster" gives intPo 5, Substring(0, 4) = "4711", then
                        ' Trim; without a pipe the whole combo text is trimmed.
                        intPo = CB_KTR.Text.IndexOf("|")
                        strKTR = ""
                        If intPo < 0 Then strKTR = GL.GLModule.iBSStr(CB_KTR.Text).Trim Else strKTR = GL.GLModule.iBSStr(CB_KTR.Text.Substring(0, intPo - 1)).Trim
                        ' intZ is reused here to count the rows handled by the loop, and that
                        ' count goes into the final message.
                        intZ = 0
                        For Each iBSGridZeile As Infragistics.Win.UltraWinGrid.UltraGridRow In ADANZ.Rows
                            ' DoEvents lets the form handle input between rows; LoeschenAktiv is
                            ' checked after each pump, and once it is False the user is told and
                            ' the remaining rows are skipped, while rows already updated stay
                            ' updated.
                            Application.DoEvents()
                            If LoeschenAktiv = False Then
                                BAR_Global.ASKText = ""
                                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Übernahme wurde vom Benutzer abgebrochen!")
                                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
                                BAR_Global.DollarStatus = 0
                                ASK()
                                Exit For
                            End If
                            ' intZ and the progress step are advanced before the UPDATE runs, so a
                            ' row whose update fails is still counted in the final total.
                            If iBSGridZeile.Cells("MAR").Value = True Then
                                UPB.PerformStep()
                                intZ = intZ + 1
                                drPROTO = dtPROTO.NewRow
                                drPROTO.Item("TEXT") = "Adresse: " & GL.GLModule.iBSStr(iBSGridZeile.Cells("ADR").Value).Trim & "-->Neuer Kostenträger: " & strKTR
                                dtPROTO.Rows.Add(drPROTO)
                                ' A new command is created for each row and disposed in Finally
                                ' whether the update succeeds or throws.
                                Dim cmdKABMED As New Odbc.OdbcCommand ' Kommando-Object wird angelegt
                                Try
                                    cmdKABMED.Connection = cnnPGMKAIBS ' Verbindung wird dem Kommando übergeben
                                    cmdKABMED.Parameters.Clear()
                                    ' ODBC binds the '?' placeholders by position, not by name, so
                                    ' the Parameters.Add calls must stay in the order KTR, FIRMA,
                                    ' PROJEKT, ADRESSE.
                                    cmdKABMED.CommandText = "UPDATE KABMED SET KTR = ? WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                                    cmdKABMED.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = strKTR
                                    cmdKABMED.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA 'Global-Var siehe KABAD000DECLARE
                                    cmdKABMED.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR 'Global-Var siehe KABAD000DECLARE
                                    cmdKABMED.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = GL.GLModule.iBSStr(iBSGridZeile.Cells("ADR").Value).Trim
                                    cmdKABMED.CommandType = CommandType.Text
                                    cmdKABMED.ExecuteNonQuery() ' SQL-Kommando wird ausgeführt
                                Catch ex As Exception
                                    drPROTO = dtPROTO.NewRow
                                    drPROTO.Item("TEXT") = GL.GLModule.iBSStr(iBSGridZeile.Cells("ADR").Value).Trim & "-->Übernahme von '" & GL.GLModule.iBSStr(iBSGridZeile.Cells("ADR").Value).Trim & "' fehlgeschlagen !"
                                    dtPROTO.Rows.Add(drPROTO)
                                    BAR_Global.ASKText = ""
                                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Übernahme von '" & GL.GLModule.iBSStr(iBSGridZeile.Cells("ADR").Value).Trim & "' fehlgeschlagen!")
                                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                                    GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                                    BAR_Global.DollarStatus = 0
                                    ASK()
                                Finally
                                    If Not cmdKABMED Is Nothing Then cmdKABMED.Dispose() ' Kaskadierende Freigabe
                                End Try
                            End If
                        Next

                        ' The summary appears only if DollarStatus equals 1 at this point; the
                        ' cancel and failure dialogs set it to 0 before calling ASK, so after them
                        ' it holds whatever ASK leaves.
                        If BAR_Global.DollarStatus = 1 Then
                            BAR_Global.ASKText = ""
                            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Der Kostenträger '" & strKTR & "' wurde in '" & intZ & "' Ansätze übernommen!")
                            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
                            BAR_Global.DollarStatus = 0
                            ASK()
                        End If

                        ' The progress display is switched off once the loop has ended, whether it
                        ' finished, was cancelled or hit failures.
                        L_PB_ANZ("AUS", 0)
                        ' Hier PROTOCOLL SCHREIBEN
                        Dim strPROTOKOLL As String
                        ' There is one log file per user in TMPDIR, and CreateText overwrites any
                        ' file left from an earlier run.
                        strPROTOKOLL = BAR_Global.TMPDIR & "\" & "Kostenträgerübernahme_" & AppVar.BENUTZER & ".txt"
                        Dim sr As System.IO.StreamWriter
                        sr = System.IO.File.CreateText(strPROTOKOLL)
                        sr.Write("Protokoll der Kostenträgerübernahme: " & " am " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine & vbNewLine)
                        ' The file gets every row in dtPROTO, success and failure lines alike, in
                        ' the order they were added.
                        For Each drPROTO1 As DataRow In dtPROTO.Rows
                            sr.Write(drPROTO1.Item("TEXT") & vbNewLine)
                        Next
                        sr.Close()
                        ' notepad.exe aufrufen und Protokoll laden
                        Process.Start("notepad.exe", strPROTOKOLL)
                        F7.Text = "F7: Ende"
                        ' Clearing LoeschenAktiv ends the running state. The grid is then reloaded
                        ' through L_HOLE_AD using the first checked box of CB_ADR, CB_BLA and
                        ' CB_POS ("A", "B", "P"), and if none is checked the grid is not reloaded.
                        LoeschenAktiv = False
                        If CB_ADR.Checked = True Then
                            L_HOLE_AD("A")
                        Else
                            If CB_BLA.Checked = True Then
                                L_HOLE_AD("B")
                            Else
                                If CB_POS.Checked = True Then
                                    L_HOLE_AD("P")
                                End If
                            End If
                        End If

                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Click handler for the tsm_MKZ menu item that only forwards to L_MKZ_AD.
    ''' </summary>
    Private Sub tsm_MKZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles tsm_MKZ.Click
        L_MKZ_AD()
    End Sub
End Class
