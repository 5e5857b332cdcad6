' Sets the quantity flag MKZ to 1, 2 or 3 in table KABMED for every address marked in the ADANZ
' grid, after a few checks and a confirmation. Each dialog is built by filling BAR_Global.ASKText
' with PutItemID entries (text lines T0 to T5, buttons B0 to B5, and the BI entry) and shown by
' BAR_Subs.ASK, and the answer is read back from the shared BAR_Global.DollarStatus. The update
' loop runs while LoeschenAktiv is True and calls DoEvents, so other handlers can stop it partway.
' Every step is logged in dtPROTO, and that log is then written to a text file, opened in Notepad,
' before the grid is reloaded.
Imports GL

Partial Class KABAD310
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Funktionen"

    ''' <summary>
    ''' The menu items tsm_MKZ_1, tsm_MKZ_2 and tsm_MKZ_3 choose the value. When more than one is
    ''' checked, 1 wins over 2 and 2 wins over 3, both in the question text and in the value
    ''' written. The DollarStatus tests below must stay in step with the button order of each
    ''' dialog.
    ''' </summary>
    Private Sub L_MKZ_AD()
        Dim myCommand As System.Data.Odbc.OdbcCommand
        Dim z, iMenge As Integer
        Dim AnswerX As Integer
        Dim FRAGE, datei As String
        Dim sw As System.IO.StreamWriter

        BAR_Global.ASKText = ""
        z = 0

        ' z first counts the marked rows. That count is shown in the confirmation and passed to
        ' L_PB_ANZ.
        For Each udrRow As Infragistics.Win.UltraWinGrid.UltraGridRow In ADANZ.Rows
            If udrRow.Cells("MAR").Value = True Then z = z + 1
        Next

        ' Nothing is marked, so the method shows a warning and leaves before anything is changed.
        If z = 0 Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Sie haben keine Adressen zum Normieren markiert!")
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
            PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If

        ' With no flag chosen, an answer of 1, 2 or 3 checks the matching menu item, so the choice
        ' stays set for later calls. Any other answer leaves without changes.
        If Not tsm_MKZ_1.Checked And Not tsm_MKZ_2.Checked And Not tsm_MKZ_3.Checked Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Sie haben noch kein Mengenkennzeichen gesetzt.")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "MKZ=1 (LV Mengen)")
            PutItemID(BAR_Global.ASKText, "B1", "MKZ=2 (VA Mengen)")
            PutItemID(BAR_Global.ASKText, "B2", "MKZ=3 (FA Mengen)")
            PutItemID(BAR_Global.ASKText, "B3", "Abbruch")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            If BAR_Global.DollarStatus = 1 Then
                tsm_MKZ_1.Checked = True
            ElseIf BAR_Global.DollarStatus = 2 Then
                tsm_MKZ_2.Checked = True
            ElseIf BAR_Global.DollarStatus = 3 Then
                tsm_MKZ_3.Checked = True
            Else
                Exit Sub
            End If
        End If

        ' The text defaults to MKZ=3 and is overridden below. For example, with items 1 and 3 both
        ' checked, the question reads MKZ=1.
        FRAGE = "markierten Adressen auf 'MKZ=3' (=Fakturamengen) gesetzt werden?"
        If tsm_MKZ_1.Checked = True Then
            FRAGE = "markierten Adressen auf 'MKZ=1' (=LV Mengen) gesetzt werden?"
        ElseIf tsm_MKZ_2.Checked = True Then
            FRAGE = "markierten Adressen auf 'MKZ=2' (=VA Mengen) gesetzt werden?"
        End If


        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Sollen die")
        PutItemID(BAR_Global.ASKText, "T1", "")
        ' T2 carries the count. With 5 marked rows, the dialog reads "Sollen die", then 5, then
        ' the question.
        PutItemID(BAR_Global.ASKText, "T2", z)
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", FRAGE)
        PutItemID(BAR_Global.ASKText, "T5", "")
        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "Abbruch und markierte Adressen entfernen")
        PutItemID(BAR_Global.ASKText, "B2", "Abbruch und markierte Adressen 'nicht' entfernen")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")
        PutItemID(BAR_Global.ASKText, "BI", "?")
        AnswerX = 0

        BAR_Subs.ASK()
        ' Answer 2 clears both the mark and the selection of the marked rows, and answer 3 only
        ' deselects them, keeping the marks. Every other value, not only 1, falls through to the
        ' update.
        If BAR_Global.DollarStatus = 2 Then
            For Each udrRow As Infragistics.Win.UltraWinGrid.UltraGridRow In ADANZ.Rows
                If udrRow.Cells("MAR").Value = True Then
                    udrRow.Selected = False
                    udrRow.Cells("MAR").Value = False
                End If

            Next
        ElseIf BAR_Global.DollarStatus = 3 Then
            For Each udrRow As Infragistics.Win.UltraWinGrid.UltraGridRow In ADANZ.Rows
                If udrRow.Cells("MAR").Value = True Then udrRow.Selected = False
            Next
        Else

            ' L_PB_ANZ is called with "EIN" and the count before the loop and with "AUS" after it.
            ' In between, UPB steps once per marked row.
            Call L_PB_ANZ("EIN", z)
            ' Nothing in this method sets LoeschenAktiv back to False until after the loop. An
            ' abort can therefore only come from another handler run during DoEvents, and the F7
            ' caption announces that option.
            LoeschenAktiv = True


            Me.iBS_SetStatusText("Normieren der Adressen aktiv...")
            Me.Refresh()

            F7.Text = "F7: Abbrechen"


            ' z now counts only the rows updated successfully. After an abort this can be less than
            ' the number confirmed.
            z = 0

            For Each udrRow As Infragistics.Win.UltraWinGrid.UltraGridRow In ADANZ.Rows

                ' DoEvents is called once per row, marked or not. It keeps the form responsive and
                ' is the only point where the abort flag can change.
                System.Windows.Forms.Application.DoEvents()
                If LoeschenAktiv = False Then

                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Der Vorgang wurde vom Benutzer abgebrochen!")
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
                    BAR_Subs.ASK()
                    Exit For
                Else

                    ' Unmarked rows are skipped without a progress step or a log line.
                    If udrRow.Cells("MAR").Value = True Then

                        UPB.PerformStep()
                        z = z + 1      'Anzahl der Adressen
                        ' iMenge starts at 3 and is replaced when item 1 or 2 is checked. FRAGE is
                        ' reused here as the log suffix after the address.
                        iMenge = 3 'Fakturamengen, per Definition!!!
                        If tsm_MKZ_1.Checked = True Then
                            iMenge = 1
                            FRAGE = "<--Adresse wird auf 'MKZ=1' (LV Mengen) gesetzt."
                        ElseIf tsm_MKZ_2.Checked = True Then
                            iMenge = 2
                            FRAGE = "<--Adresse wird auf 'MKZ=2' (VA Mengen) gesetzt."
                        ElseIf tsm_MKZ_3.Checked = True Then
                            iMenge = 3
                            FRAGE = "<--Adresse wird auf 'MKZ=3' (FA Mengen) gesetzt."
                        End If
                        ' The log line is added before the update runs. An address whose update
                        ' fails therefore has this line followed by the failure line.
                        drPROTO = dtPROTO.NewRow
                        drPROTO("TEXT") = iBSStr(udrRow.Cells("ADR").Value).Trim & FRAGE
                        dtPROTO.Rows.Add(drPROTO)
                        'Jetzt gleich in der Datenbank setzen und dann aktualisieren
                        myCommand = New System.Data.Odbc.OdbcCommand

                        Try
                            myCommand.Connection = cnnPGMKAIBS
                            myCommand.Parameters.Clear()

                            ' ODBC binds the ? markers by position, so the four Parameters.Add
                            ' calls must keep the order MKZ, FIRMA, PROJEKT, ADRESSE. The
                            ' parameter names are not used for matching.
                            myCommand.CommandText = "UPDATE KABMED SET MKZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                            myCommand.Parameters.Add("MKZ", Odbc.OdbcType.Int).Value = iMenge

                            myCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                            myCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR

                            myCommand.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = iBSStr(udrRow.Cells("ADR").Value).Trim
                            myCommand.CommandType = CommandType.Text
                            myCommand.ExecuteNonQuery()

                        Catch ex As Exception

                            ' A failure logs and reports this address and is not counted. The loop
                            ' then goes on with the next marked row.
                            z = z - 1
                            drPROTO = dtPROTO.NewRow
                            drPROTO("TEXT") = "Normieren der Adresse '" & iBSStr(udrRow.Cells("ADR").Value).Trim & "' fehlgeschlagen !"
                            dtPROTO.Rows.Add(drPROTO)
                            BAR_Global.ASKText = ""
                            PutItemID(BAR_Global.ASKText, "T0", "Normieren der Adresse '" & iBSStr(udrRow.Cells("ADR").Value).Trim & "' fehlgeschlagen !")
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
                            BAR_Subs.ASK()

                        Finally

                            ' A new command is created and disposed for each row, whether or not
                            ' its update succeeded. cnnPGMKAIBS must already be open; if it is
                            ' not, ExecuteNonQuery throws and every row ends in the Catch.
                            If Not myCommand Is Nothing Then myCommand.Dispose()
                        End Try


                    End If

                End If
            Next

            ' The summary appears only while DollarStatus is still 1. The abort and failure
            ' dialogs set it to 0 and call ASK again, so after one of them the summary depends on
            ' what ASK leaves. A confirmation answer other than 1 gives no summary.
            If BAR_Global.DollarStatus = 1 Then
                BAR_Global.ASKText = ""
                ' z counts successful updates only. For example, 5 marked rows with one failure
                ' report 4.
                PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & z & "' Adressen normiert!")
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
                BAR_Subs.ASK()

            End If

            ' Ends the progress display, restores the F7 caption and clears the abort flag, on
            ' both the normal path and the abort path.
            Call L_PB_ANZ("AUS", 0)
            F7.Text = "F7: Ende"

            LoeschenAktiv = False

            ' The file name is built per user in TMPDIR. File.CreateText overwrites any earlier
            ' log of that user.
            datei = BAR_Global.TMPDIR & "\Normieren_Adressen_" & AppVar.BENUTZER & ".txt"
            sw = System.IO.File.CreateText(datei)
            sw.Write("Protokoll der normierten Adressen: " & " am " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine & vbNewLine)

            ' Every row of dtPROTO is written, including any rows added before this call, since
            ' the table is not cleared here.
            For Each drRow As System.Data.DataRow In dtPROTO.Rows
                sw.Write(drRow("TEXT") & vbNewLine)
            Next

            sw.Close()

            ' Process.Start does not wait, so the method goes on while Notepad shows the log.
            System.Diagnostics.Process.Start("notepad.exe", datei)

            ' The grid is reloaded in the mode of the first checked box, in the order A, B, P.
            ' With none checked, no reload happens.
            If CB_ADR.Checked = True Then
                Call L_HOLE_AD("A")
            ElseIf CB_BLA.Checked = True Then
                Call L_HOLE_AD("B")
            ElseIf CB_POS.Checked = True Then
                Call L_HOLE_AD("P")
            End If


        End If

    End Sub

#End Region


End Class
