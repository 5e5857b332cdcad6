' Saves the cost type being edited on the form. L_SPEICHERN reads the matching KABKOA row by
' company, project, group and number, copies the form fields into it and writes it back, then does
' the same for the four BEBU_ fields of the KABKOE row with the same key. When the standard and
' P03 boxes are both ticked and a surcharge percent is set, it first recomputes ZFAK from SK_PRO
' and LN_PRO and has L_UPDATE_KABPRZ store those percents in the project's KABPRZ DATEN string.
' After both writes succeed it reloads the cost types and reselects the saved number in the KAANZ
' grid.
Imports iBSWindowsControls2
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABKA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_SPEICHERN()
        Using ODA_CMD As New Odbc.OdbcCommand
            Try
                ODA_CMD.Connection = cnnPGMKAIBS
                ' The key is company PR_FIRMA, project PROJEKT_AKT, and the group and number shown
                ' on the form; only row 0 of the result is edited below.
                ODA_CMD.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"
                ODA_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                ODA_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                ODA_CMD.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = ZUGRU.Value
                ODA_CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NUMMER.Value
                ODA_CMD.CommandType = CommandType.Text
                daKABKOA.SelectCommand = ODA_CMD
                dtKABKOA = New DataTable
                daKABKOA.Fill(dtKABKOA)
            Catch ex As Exception
                ' A read error is reported here, and the method still goes on to the row-count
                ' check below.
                Dim ST As New StackTrace
                Dim fm As New Fehlermeldung(ST, ex, False, "")
            End Try
        End Using
        ' With no matching row, a message with one OK button is shown and the method stops before
        ' anything is written.
        If dtKABKOA.Rows.Count = 0 Then
            ' ASKText is rebuilt from empty as a keyed item string; only T0 (the message) and B0
            ' ("OK") get values here, and BI is "W" here but "F" in L_UPDATE_KABPRZ's error
            ' dialog.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Kostenart '" & iBSStr(NUMMER.Value).Trim & "' ist nicht vorhanden!")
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

        Try
            dtKABKOA.Rows(0).Item("BEZ") = BEZ.Value
            dtKABKOA.Rows(0).Item("KBEZ") = KBEZ.Value
            dtKABKOA.Rows(0).Item("ME") = H_ME.Value
            dtKABKOA.Rows(0).Item("KAART") = KAART.Value
            dtKABKOA.Rows(0).Item("KA_SUM") = KA_SUM.Value
            dtKABKOA.Rows(0).Item("FELD_BEZ") = FELD_BEZ.Value
            ' FELD has its own Try, so if storing the control value throws, the column gets 0 and
            ' the remaining fields are still saved.
            Try
                dtKABKOA.Rows(0).Item("FELD") = FELD.Value
            Catch xc2 As Exception
                dtKABKOA.Rows(0).Item("FELD") = 0
            End Try

            dtKABKOA.Rows(0).Item("KFAK") = KFAK.Value
            dtKABKOA.Rows(0).Item("ZFAK") = ZFAK.Value
            dtKABKOA.Rows(0).Item("BGK") = BGK.Value
            dtKABKOA.Rows(0).Item("AGK") = AGK.Value
            dtKABKOA.Rows(0).Item("WUG") = WUG.Value
            dtKABKOA.Rows(0).Item("ML") = ML.Value
            dtKABKOA.Rows(0).Item("KOM") = KOM.Value
            dtKABKOA.Rows(0).Item("BEBU_SACH") = BEBU_SACH.Value

            ' ZFAK is derived from the percents only when both CB_STD and CB_P03 are ticked and
            ' SK_PRO or LN_PRO is above zero, and it then overwrites the value just copied from
            ' the ZFAK control.
            If CB_STD.Checked And CB_P03.Checked Then
                If iBSDec(SK_PRO.Value) > 0 Or iBSDec(LN_PRO.Value) > 0 Then
                    ' ZFAK = 1 + (SK_PRO + LN_PRO) / 100, rounded to six places half away from
                    ' zero and stored as text; e.g. SK_PRO 5 and LN_PRO 3 give "1.080000".
                    dtKABKOA.Rows(0).Item("ZFAK") = Math.Round((1 + ((iBSDec(SK_PRO.Value) + iBSDec(LN_PRO.Value)) / 100)), 6, MidpointRounding.AwayFromZero).ToString("#0.000000")
                    ' The control is updated so that the BFAK products below use the derived
                    ' factor.
                    ZFAK.value = iBSDec(dtKABKOA.Rows(0).Item("ZFAK"))
                    ' Stores the percents in KABPRZ; that method reports its own errors, and the
                    ' save continues either way.
                    Call L_UPDATE_KABPRZ()
                End If
            End If

            ' BFAK is the product of all five factors and BFAK_K the same product without WUG,
            ' each rounded to six places; e.g. KFAK 1, ZFAK 1.08, BGK 1.1, AGK 1.05 and WUG 1.02
            ' give BFAK 1.272348 and BFAK_K 1.2474.
            dtKABKOA.Rows(0).Item("BFAK") = Math.Round(((KFAK.Value * ZFAK.Value * BGK.Value * AGK.Value * WUG.Value)), 6, MidpointRounding.AwayFromZero)
            dtKABKOA.Rows(0).Item("BFAK_K") = Math.Round(((KFAK.Value * ZFAK.Value * BGK.Value * AGK.Value)), 6, MidpointRounding.AwayFromZero)

            If CB_EUR.Checked Then
                dtKABKOA.Rows(0).Item("ART") = "B"
            Else
                dtKABKOA.Rows(0).Item("ART") = "S"
            End If

            If CB_P03.Checked Then
                ' The checkbox flags are stored through iBSDBBool rather than as raw Booleans.
                dtKABKOA.Rows(0).Item("P03") = iBSDBBool(True)
            Else
                dtKABKOA.Rows(0).Item("P03") = iBSDBBool(False)
            End If

            If CB_MIT_LEI.Checked Then
                dtKABKOA.Rows(0).Item("MIT_LEI") = iBSDBBool(True)
            Else
                dtKABKOA.Rows(0).Item("MIT_LEI") = iBSDBBool(False)
            End If

            If CB_MIT_FAK.Checked Then
                dtKABKOA.Rows(0).Item("MIT_FAK") = iBSDBBool(True)
            Else
                dtKABKOA.Rows(0).Item("MIT_FAK") = iBSDBBool(False)
            End If

            If CB_BGK.Checked Then
                dtKABKOA.Rows(0).Item("BGK_AUS") = iBSDBBool(True)
            Else
                dtKABKOA.Rows(0).Item("BGK_AUS") = iBSDBBool(False)
            End If

            ' If this write fails, the error is reported and the save ends, so KABKOE is not
            ' touched and the grid is not refreshed.
            daKABKOA.Update(dtKABKOA)
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim fm As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
        End Try


        Using ODA_CMD As New Odbc.OdbcCommand
            Try
                ODA_CMD.Connection = cnnPGMKAIBS
                ' Uses the same four-part key as the KABKOA query.
                ODA_CMD.CommandText = "SELECT * FROM KABKOE WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"
                ODA_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                ODA_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                ODA_CMD.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = ZUGRU.Value
                ODA_CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NUMMER.Value
                ODA_CMD.CommandType = CommandType.Text
                daKABKOE.SelectCommand = ODA_CMD
                dtKABKOE = New DataTable
                daKABKOE.Fill(dtKABKOE)
                ' Without a KABKOE row the method ends here silently: the KABKOA changes are
                ' already written, but the list is not reloaded.
                If dtKABKOE.Rows.Count = 0 Then Exit Sub
            Catch ex As Exception
                Dim ST As New StackTrace
                Dim fm As New Fehlermeldung(ST, ex, False, "")
                ' On a read error the display is refreshed for the current number before leaving.
                L_ANZ(NUMMER.Value)
                Exit Sub
            End Try
        End Using
        Try
            dtKABKOE.Rows(0).Item("BEBU_ZUF") = BEBU_ZUF.Value
            dtKABKOE.Rows(0).Item("BEBU_BGK") = BEBU_BGK.Value
            dtKABKOE.Rows(0).Item("BEBU_AGK") = BEBU_AGK.Value
            dtKABKOE.Rows(0).Item("BEBU_WUG") = BEBU_WUG.Value
            ' A failure here also ends the method without reloading the list.
            daKABKOE.Update(dtKABKOE)
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim fm As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' NUMMER is saved before L_HOLE_KA and put back afterwards, so L_ANZ and the grid search
        ' use the number just saved, whatever that call leaves in the control.
        Dim HNummer As String = NUMMER.Value
        Call L_HOLE_KA()
        NUMMER.value = HNummer
        Call L_ANZ(NUMMER.Value)
        ' Activates the first grid row whose trimmed NUMMER equals the control value, which is
        ' compared untrimmed, and stops there; rows before it are deactivated and rows after it
        ' are not visited.
        For Each kaanzrow As UltraGridRow In KAANZ.Rows
            If iBSStr(kaanzrow.Cells("NUMMER").Value).Trim = NUMMER.Value Then
                kaanzrow.Activated = True
                Exit For
            Else
                kaanzrow.Activated = False
            End If
        Next

    End Sub
    ''' <summary>
    ''' Writes SK_PRO and LN_PRO into the PRO_SK and PRO_LN items of the DATEN string in the KABPRZ
    ''' row for company PR_FIRMA and project PROJEKT_NR, which is not the PROJEKT_AKT used by
    ''' L_SPEICHERN.
    ''' </summary>
    Private Sub L_UPDATE_KABPRZ()
        Using ODA_CMD As New Odbc.OdbcCommand
            Dim DROW As DataRow
            ODA_CMD.Parameters.Clear()
            Try
                ODA_CMD.Connection = cnnPGMKAIBS
                ODA_CMD.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                ODA_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                ODA_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ODA_CMD.CommandType = CommandType.Text
                daKABPRZ.SelectCommand = ODA_CMD
                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)
            Catch ex As Exception
                Dim ST As New StackTrace
                Dim fm As New Fehlermeldung(ST, ex, False, "")
                Exit Sub
            Finally
            End Try
            ' Row 0 is read without a count check, so the query must return at least one row.
            Dim HDATEN As String = dtKABPRZ.Rows(0).Item("DATEN")
            DROW = dtKABPRZ.Rows(0)

            Try
                ' Percents are stored times 100, e.g. SK_PRO 5 is written as 500; only this write
                ' is guarded, and a failure in it ends the method before the row is changed.
                PutItemID(HDATEN, "PRO_SK", SK_PRO.Value * 100)
            Catch ex As Exception
                Dim ST As New StackTrace
                Dim fm As New Fehlermeldung(ST, ex, False, "")
                Exit Sub
            End Try
            PutItemID(HDATEN, "PRO_LN", LN_PRO.Value * 100)

            ' FIRMA and PROJEKT are set again from the same values used in the query.
            DROW("DATEN") = HDATEN
            DROW("FIRMA") = PR_FIRMA
            DROW("PROJEKT") = PROJEKT_NR

            Try
                daKABPRZ.Update(dtKABPRZ)
            Catch ex As Exception
                ' An update failure shows an error dialog instead of a Fehlermeldung report, and
                ' no status is returned to L_SPEICHERN.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Schreiben von KABPRZ")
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
            Finally
            End Try
        End Using
    End Sub

End Class
