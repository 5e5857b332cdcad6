' Saves the edited record for number H_NUMMER from the form controls into tables KASKOA and
' KASKOE, each read through its own data adapter for KA_FIRMA. Before overwriting the stored
' factors, it compares them with the controls and sets Hinweis1 if any differ. It then recomputes
' the derived factors and writes each table back. After a successful save it reloads, refreshes
' the KAANZ grid and reselects the saved row. A change notice is shown only while Hinweis2 is not
' yet set.
Imports Infragistics.Win
Imports GL.GLModule
Imports GL.UFModule

Partial Friend Class KASKA010
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_SPEICHERN()
        Dim TMP_NUMMER As String

        Dim cmdKASKOA As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Dim cmdKASKOE As Odbc.OdbcCommand

        Try
            cmdKASKOA.Connection = cnnPGMKAIBS
            cmdKASKOA.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? AND NUMMER = ?"
            cmdKASKOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA
            cmdKASKOA.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            cmdKASKOA.CommandType = CommandType.Text
            ' daKASKOA.Update further down writes changes back through this same adapter, so the
            ' table it updates must be the one filled here.
            daKASKOA.SelectCommand = cmdKASKOA
            dtKASKOA = New DataTable
            daKASKOA.Fill(dtKASKOA)
        Catch ex As Exception
            ' The error is reported but execution continues; if dtKASKOA has no row, Rows(0) in
            ' the next block throws and that handler ends the method.
            Dim st As StackTrace = New StackTrace

            Dim MELDUNG As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
        Finally
            If Not cmdKASKOA Is Nothing Then
                cmdKASKOA.Dispose()
            End If
        End Try
        Try
            ' Only the first matching row is edited; an empty result raises an exception and
            ' nothing is saved.
            dtKASKOA.Rows(0).Item("BEZ") = BEZ.Value
            dtKASKOA.Rows(0).Item("KBEZ") = KBEZ.Value
            dtKASKOA.Rows(0).Item("ME") = H_ME.Value
            dtKASKOA.Rows(0).Item("KAART") = KAART.Value
            dtKASKOA.Rows(0).Item("KA_SUM") = KA_SUM.Value
            dtKASKOA.Rows(0).Item("FELD_BEZ") = FELD_BEZ.Value
            Try
                ' If FELD cannot be converted, the handler stores 0 instead of aborting the save.
                dtKASKOA.Rows(0).Item("FELD") = iBSInt(FELD.Value)
            Catch ex As Exception
                dtKASKOA.Rows(0).Item("FELD") = 0
            End Try
            ' These checks must run before the assignments below overwrite the stored values.
            ' Hinweis1 is only ever set to True in this method, never cleared.
            If dtKASKOA.Rows(0).Item("KFAK") <> KFAK.Value Then Hinweis1 = True
            If dtKASKOA.Rows(0).Item("ZFAK") <> ZFAK.Value Then Hinweis1 = True
            If IBSDec(dtKASKOA.Rows(0).Item("SK_PRO")) <> SK_PRO.Value Then Hinweis1 = True
            If IBSDec(dtKASKOA.Rows(0).Item("LN_PRO")) <> LN_PRO.Value Then Hinweis1 = True
            If dtKASKOA.Rows(0).Item("BGK") <> BGK.Value Then Hinweis1 = True
            If dtKASKOA.Rows(0).Item("AGK") <> AGK.Value Then Hinweis1 = True
            If dtKASKOA.Rows(0).Item("WUG") <> WUG.Value Then Hinweis1 = True
            Try
                ' Any exception in this comparison is swallowed and leaves Hinweis1 unchanged.
                If dtKASKOA.Rows(0).Item("ML") <> ML.Value Then Hinweis1 = True
            Catch ex As Exception
            End Try
            dtKASKOA.Rows(0).Item("KFAK") = KFAK.Value
            dtKASKOA.Rows(0).Item("ZFAK") = ZFAK.Value
            dtKASKOA.Rows(0).Item("SK_PRO") = SK_PRO.Value
            dtKASKOA.Rows(0).Item("LN_PRO") = LN_PRO.Value
            If CB_P03.Checked Then
                If (IBSDec(SK_PRO.Value) > 0 Or IBSDec(LN_PRO.Value) > 0) And CB_STD.Checked Then
                    ' With P03 and CB_STD checked, ZFAK is derived from the two percentages, e.g.
                    ' SK_PRO 20 and LN_PRO 5 give 1 + 25/100 = 1.25, rounded to 6 places away from
                    ' zero. Copying it back to the ZFAK control makes BFAK below use the derived
                    ' value.
                    dtKASKOA.Rows(0).Item("ZFAK") = Math.Round(1 + (IBSDec(SK_PRO.Value) + IBSDec(LN_PRO.Value)) / 100, 6, MidpointRounding.AwayFromZero)
                    ZFAK.Value = IBSDec(dtKASKOA.Rows(0).Item("ZFAK"))
                End If

            End If
            ' The message is built as keyed items (T0-T5 text lines, B0-B5 buttons, BI) in
            ' ASKText. DollarStatus is reset to 0 before BAR_Subs.ASK shows it. The save then
            ' continues.
            If CB_P03.Checked And (SK_PRO.Value = 0 And LN_PRO.Value = 0) Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Hinweis: In dieser Kostenart ist die Option 'EFB 1a Blatt' aktiviert!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Das heißt, der Zuschlagsfaktor wird 'generell' aus den Prozentsätzen für")
                PutItemID(ASKText, "T3", "'Sozialkostenanteil' und 'Lohnnebenkosten' ermittelt.")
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
                BAR_Subs.ASK()
            End If
            dtKASKOA.Rows(0).Item("BGK") = BGK.Value
            dtKASKOA.Rows(0).Item("AGK") = AGK.Value
            dtKASKOA.Rows(0).Item("WUG") = WUG.Value
            dtKASKOA.Rows(0).Item("ML") = ML.Value
            dtKASKOA.Rows(0).Item("KOM") = KOM.Value
            ' BFAK is the product of all five factors, and BFAK_K omits WUG. For example, KFAK 1,
            ' ZFAK 1.25, BGK 1.1, AGK 1.05 and WUG 1 give 1.44375 for both.
            dtKASKOA.Rows(0).Item("BFAK") = Math.Round(KFAK.Value * ZFAK.Value * BGK.Value * AGK.Value * WUG.Value, 6, MidpointRounding.AwayFromZero)
            dtKASKOA.Rows(0).Item("BFAK_K") = Math.Round(KFAK.Value * ZFAK.Value * BGK.Value * AGK.Value, 6, MidpointRounding.AwayFromZero)
            If CB_EUR.Checked Then
                ' ART is "B" when CB_EUR is checked, otherwise "S".
                dtKASKOA.Rows(0).Item("ART") = "B"
            Else
                dtKASKOA.Rows(0).Item("ART") = "S"
            End If
            ' Any error while setting P03 is ignored, so the remaining flags are still stored.
            Try
                If CB_P03.Checked Then
                    dtKASKOA.Rows(0).Item("P03") = iBSDBBool(True)
                Else
                    dtKASKOA.Rows(0).Item("P03") = iBSDBBool(False)
                End If
            Catch ex As Exception
            End Try
            If CB_MIT_LEI.Checked Then
                dtKASKOA.Rows(0).Item("MIT_LEI") = iBSDBBool(True)
            Else
                dtKASKOA.Rows(0).Item("MIT_LEI") = iBSDBBool(False)
            End If
            If CB_MIT_FAK.Checked Then
                dtKASKOA.Rows(0).Item("MIT_FAK") = iBSDBBool(True)
            Else
                dtKASKOA.Rows(0).Item("MIT_FAK") = iBSDBBool(False)
            End If
            If CB_BGK.Checked Then
                dtKASKOA.Rows(0).Item("BGK_AUS") = iBSDBBool(True)
            Else
                dtKASKOA.Rows(0).Item("BGK_AUS") = iBSDBBool(False)
            End If

            ' A single Update sends all field changes made to the row above.
            daKASKOA.Update(dtKASKOA)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace


            Dim MELDUNG As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
            ' On failure, KASKOE is not touched and neither the reload nor the notice happens.
            Exit Sub
        Finally
        End Try


        cmdKASKOE = New Odbc.OdbcCommand
        Try
            cmdKASKOE.Connection = cnnPGMKAIBS
            cmdKASKOE.CommandText = "SELECT * FROM KASKOE WHERE FIRMA = ? AND NUMMER = ?"
            cmdKASKOE.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA
            cmdKASKOE.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            cmdKASKOE.CommandType = CommandType.Text
            daKASKOE.SelectCommand = cmdKASKOE
            dtKASKOE = New DataTable
            daKASKOE.Fill(dtKASKOE)
            ' Without a KASKOE row the method ends here, skipping the reload, the grid reselection
            ' and the change notice.
            If dtKASKOE.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            ' After a load error, the error is reported and the list display is refreshed before leaving.
            Dim st As StackTrace = New StackTrace

            Dim MELDUNG As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
            L_ANZ()
            Exit Sub
        Finally
            If Not cmdKASKOE Is Nothing Then
                cmdKASKOE.Dispose()
            End If
        End Try
        Try
            ' Only these four BEBU_ fields of the first KASKOE row are updated.
            dtKASKOE.Rows(0).Item("BEBU_ZUF") = BEBU_ZUF.Value
            dtKASKOE.Rows(0).Item("BEBU_BGK") = BEBU_BGK.Value
            dtKASKOE.Rows(0).Item("BEBU_AGK") = BEBU_AGK.Value
            dtKASKOE.Rows(0).Item("BEBU_WUG") = BEBU_WUG.Value
            daKASKOE.Update(dtKASKOE)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace


            Dim MELDUNG As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        ' The number is stashed and restored around L_HOLE_KA, so whatever that call leaves in
        ' H_NUMMER is replaced before L_ANZ and the row search use it.
        TMP_NUMMER = H_NUMMER.Value
        L_HOLE_KA()
        H_NUMMER.Value = TMP_NUMMER
        L_ANZ()
        Dim mRow As UltraWinGrid.UltraGridRow
        ' Rows are scanned in grid order. Each non-matching row passed is deactivated, and the
        ' loop stops at the first row whose trimmed NUMMER equals H_NUMMER.
        For Each mRow In KAANZ.Rows
            If iBSStr(mRow.Cells("NUMMER").Value).Trim = H_NUMMER.Value Then
                mRow.Activated = True
                Exit For
            End If
            mRow.Activated = False
        Next
        ' The notice needs at least one detected change. Setting Hinweis2 afterwards keeps it from
        ' being shown again as long as Hinweis2 stays True.
        If Hinweis1 And Not Hinweis2 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben Zuschläge und/oder Mittellöhne geändert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Bei vorhandenen Stammteilleistungen sollten Sie diese später neu berechnen lassen!")
            PutItemID(ASKText, "T3", "Programme-->Stammdaten-->030 Stammteilleistungen-->Funktion: Neuberechnung.")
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
            BAR_Subs.ASK()
            Hinweis2 = True
        End If
    End Sub

End Class
