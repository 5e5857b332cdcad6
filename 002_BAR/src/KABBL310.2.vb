' Saves the edits for the sheet in H_BLATT within the current company and project, then pushes
' chosen values on to related rows. L_SPEICHERN loads the sheet's KABMEK row into dtKABMEK through
' daKABMEK. It copies the form controls into that row, sets MKZ on the sheet's KABMED rows and
' writes the row back with daKABMEK.Update. After confirmation through ASK it can copy the cost
' carrier into KABMEK and KABMED for a Von/Bis range of sheets, and set or clear ARNR on the
' sheet's KABMED rows. It ends by updating the matching BLANZ grid row and calling L_ANZ and
' L_HOLE_AK.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABBL310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Every dialog below follows one pattern: reset ASKText to empty, fill the text slots T0 to
    ''' T5, the button slots B0 to B5 and BI with PutItemID, set DollarStatus to 0 and call ASK.
    ''' Later branches read DollarStatus after ASK returns.
    ''' </summary>
    Public Sub L_SPEICHERN()

        Dim myCmd As New OdbcCommand

        myCmd.Parameters.Clear()

        Try
            ' The row is keyed by company and project from the shared BAR_Global state plus the
            ' trimmed H_BLATT value. ODBC binds the ? placeholders by position, so the parameters
            ' must be added in the same order as the placeholders.
            myCmd.Connection = cnnPGMKAIBS
            myCmd.CommandText = "SELECT * FROM " &
                                "KABMEK WHERE " &
                                "FIRMA = ? AND " &
                                "PROJEKT = ? AND " &
                                "BLATT = ?"

            myCmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            myCmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            myCmd.Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(H_BLATT.Value).Trim

            myCmd.CommandType = CommandType.Text

            ' The adapter keeps this select command, so the later daKABMEK.Update works against
            ' the same dtKABMEK that Fill loads here.
            daKABMEK.SelectCommand = myCmd

            dtKABMEK = New DataTable

            dtKABMEK.Clear()

            daKABMEK.Fill(dtKABMEK)

            ' With no matching row the method shows a message and returns before anything is
            ' written. A failed load is logged through Fehlermeldung in the Catch and also returns
            ' early, so nothing is saved in either case.
            If dtKABMEK.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Nichts zum Speichern vorhanden.")
                PutItemID(ASKText, "T1", "Eventuell wurde der Satz gelöscht!")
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
                ASK()
                Return
            End If

        Catch ex As Exception

            Dim ST As New StackTrace()
            Dim lcHinw As String = ""
            Dim myFehler As New Fehlermeldung(ST, ex, False, lcHinw)
            Return
        Finally
            ' The Finally disposes the lookup command on every path, including the early returns
            ' above.
            If Not myCmd Is Nothing Then
                myCmd.Dispose()
            End If
        End Try


        Try
            ' Only the first loaded row is edited. AKTIV_KZ gets the database form of the checkbox
            ' state produced by iBSDBBool.
            If CB_AKTIV.Checked Then
                dtKABMEK.Rows(0).Item("AKTIV_KZ") = iBSDBBool(True)
            Else
                dtKABMEK.Rows(0).Item("AKTIV_KZ") = iBSDBBool(False)
            End If

        Catch exc As Exception
        Finally

        End Try

        ' The eight text fields are trimmed before storing. BLATT_ART is always written as "M" on
        ' this path.
        dtKABMEK.Rows(0).Item("TEXT_01") = iBSStr(TEXT_01.Value).Trim
        dtKABMEK.Rows(0).Item("TEXT_02") = iBSStr(TEXT_02.Value).Trim
        dtKABMEK.Rows(0).Item("TEXT_03") = iBSStr(TEXT_03.Value).Trim
        dtKABMEK.Rows(0).Item("TEXT_04") = iBSStr(TEXT_04.Value).Trim
        dtKABMEK.Rows(0).Item("TEXT_05") = iBSStr(TEXT_05.Value).Trim
        dtKABMEK.Rows(0).Item("TEXT_06") = iBSStr(TEXT_06.Value).Trim
        dtKABMEK.Rows(0).Item("TEXT_07") = iBSStr(TEXT_07.Value).Trim
        dtKABMEK.Rows(0).Item("TEXT_08") = iBSStr(TEXT_08.Value).Trim

        dtKABMEK.Rows(0).Item("DATUM_ERF") = iBSDate(H_DATUM.Value)

        dtKABMEK.Rows(0).Item("BLATT_ART") = "M"

        ' All six quantity flags are cleared first, so afterwards at most one of them is true.
        ' GL_MENGE and AU_MENGE are never set true here.
        dtKABMEK.Rows(0).Item("FA_MENGE") = iBSDBBool(False)
        dtKABMEK.Rows(0).Item("LV_MENGE") = iBSDBBool(False)
        dtKABMEK.Rows(0).Item("VA_MENGE") = iBSDBBool(False)
        dtKABMEK.Rows(0).Item("GS_MENGE") = iBSDBBool(False)
        dtKABMEK.Rows(0).Item("GL_MENGE") = iBSDBBool(False)
        dtKABMEK.Rows(0).Item("AU_MENGE") = iBSDBBool(False)

        Dim lnMKZ As Integer = 0


        ' Each dropdown index from 0 to 3 sets one flag and one MKZ code. For example, index 2
        ' sets VA_MENGE and lnMKZ = 2. Any other index leaves every flag false and lnMKZ at 0.
        If DD_MKZ.SelectedIndex = 0 Then
            dtKABMEK.Rows(0).Item("FA_MENGE") = iBSDBBool(True)
            lnMKZ = 3
        ElseIf DD_MKZ.SelectedIndex = 1 Then
            dtKABMEK.Rows(0).Item("LV_MENGE") = iBSDBBool(True)
            lnMKZ = 1
        ElseIf DD_MKZ.SelectedIndex = 2 Then
            dtKABMEK.Rows(0).Item("VA_MENGE") = iBSDBBool(True)
            lnMKZ = 2
        ElseIf DD_MKZ.SelectedIndex = 3 Then
            dtKABMEK.Rows(0).Item("GS_MENGE") = iBSDBBool(True)
            lnMKZ = 9
        Else
        End If

        ' When the sheet is not active the code is negated. Index 0 unchecked gives -3, while 0
        ' stays 0.
        If Not CB_AKTIV.Checked Then
            lnMKZ = lnMKZ * -1
        End If

        Dim myCmdMKZ As New OdbcCommand


        Try
            myCmdMKZ.Parameters.Clear()

            myCmdMKZ.Connection = cnnPGMKAIBS
            ' All KABMED rows of this sheet get the same signed MKZ.
            myCmdMKZ.CommandText = "UPDATE KABMED SET " &
                                    "MKZ = ? WHERE " &
                                    "FIRMA = ? AND " &
                                    "PROJEKT = ? AND " &
                                    "BLATT = ?"

            myCmdMKZ.Parameters.Add("MKZ", OdbcType.Int).Value = lnMKZ

            myCmdMKZ.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            myCmdMKZ.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            myCmdMKZ.Parameters.Add("BLATT", OdbcType.Char).Value = H_BLATT.Value

            myCmdMKZ.CommandType = CommandType.Text

            ' If this update fails, a warning dialog is shown and the error is logged, but the
            ' method goes on. The KABMEK changes are still saved below.
            myCmdMKZ.ExecuteNonQuery()


        Catch ex As Exception

            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Anpassen des Mengenkennzeichens in der KABMED!")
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

            Dim ST As New StackTrace()
            Dim lcHinw As String = ""
            Dim myFehler As New Fehlermeldung(ST, ex, False, lcHinw)

        Finally
            If Not myCmdMKZ Is Nothing Then
                myCmdMKZ.Dispose()
            End If
        End Try



        Try

            ' KTRA gets the trimmed cost carrier, or an empty string if the dropdown is empty or
            ' reading it throws.
            If DD_KTR.Value = "" Then
                dtKABMEK.Rows(0).Item("KTRA") = ""
            Else
                dtKABMEK.Rows(0).Item("KTRA") = iBSStr(DD_KTR.Value).Trim
            End If

        Catch exc As Exception
            dtKABMEK.Rows(0).Item("KTRA") = ""

        End Try

        ' The CB_SPERRE state is stored in ERL_KZ through iBSDBBool.
        If CB_SPERRE.Checked Then
            dtKABMEK.Rows(0).Item("ERL_KZ") = iBSDBBool(True)
        Else
            dtKABMEK.Rows(0).Item("ERL_KZ") = iBSDBBool(False)
        End If

        dtKABMEK.Rows(0).Item("GRAFIK") = GRAFIK.Value

        ' The sheet's own row is written back here, before the Von/Bis check. An invalid range
        ' further down therefore returns only after the sheet's fields are already saved.
        daKABMEK.Update(dtKABMEK)


        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'KTRA in allen kabmed übertragen
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim lnAnzQPos As Integer = 0
        Dim lnAnzKABMED As Integer = 0

        ' Only the text before the first "·" in each dropdown is used as the sheet number. Text
        ' without that character is used whole.
        Dim lcVON01 As String() = DD_VON.Text.Split("·")
        Dim lcBIS01 As String() = DD_BIS.Text.Split("·")


        ' The two bounds are compared as trimmed strings, so the order is textual rather than
        ' numeric. A Von greater than Bis stops the method after a message, with focus back on
        ' DD_VON.
        If iBSStr(lcVON01(0)).Trim > iBSStr(lcBIS01(0)).Trim Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Der Von-Wert '" & iBSStr(lcVON01(0)).Trim & "' darf nicht größer als der Bis-Wert sein'" & iBSStr(lcBIS01(0)).Trim & "'!")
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

            DD_VON.Focus()

            Return

        End If

        ' The range copy is offered only when a cost carrier is selected, and it runs only when
        ' DollarStatus is 1 after the confirmation dialog.
        If DD_KTR.Value <> "" Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Übernahme des Kostenträger '" & DD_KTR.Value & "' in die Mengenermittlung im vorgegebenen Von/Bis Bereich der Aufmaßblätter:")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Von Aufmaßblattnummer: " & iBSStr(lcVON01(0)).Trim)
            PutItemID(ASKText, "T3", "Bis Aufmaßblattnummer: " & iBSStr(lcBIS01(0)).Trim)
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

            If DollarStatus = 1 Then
                myCmd.Parameters.Clear()
                myCmd.Connection = cnnPGMKAIBS
                ' In KABMEK the carrier is written twice: KTR holds the value converted by iBSInt
                ' and KTRA holds the raw dropdown value. The BLATT bounds are inclusive.
                myCmd.CommandText = "UPDATE KABMEK SET " &
                    "KTR = ?, KTRA = ? WHERE " &
                    "FIRMA = ? AND " &
                    "PROJEKT = ? AND " &
                    "BLATT >= ? AND " &
                    "BLATT <= ?"

                myCmd.Parameters.Add("KTR", OdbcType.Int).Value = iBSInt(DD_KTR.Value)
                myCmd.Parameters.Add("KTRA", OdbcType.Char).Value = DD_KTR.Value
                myCmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                myCmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                myCmd.Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(lcVON01(0)).Trim
                myCmd.Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(lcBIS01(0)).Trim

                myCmd.CommandType = CommandType.Text

                Try
                    ' lnAnzKABMED receives the affected row count for the summary message. If
                    ' execution throws, it stays 0.
                    lnAnzKABMED = myCmd.ExecuteNonQuery()
                Catch ex As Exception
                End Try

                myCmd.ExecuteNonQuery()

                Dim myCmd2 As New OdbcCommand
                myCmd2.Parameters.Clear()
                myCmd2.Connection = cnnPGMKAIBS
                ' In KABMED the carrier goes into KTR as a character value over the same inclusive
                ' range. The two BLATT parameters are bound in placeholder order, as lower bound
                ' then upper bound.
                myCmd2.CommandText = "UPDATE KABMED SET " &
                           "KTR = ? WHERE " &
                           "FIRMA = ? AND " &
                           "PROJEKT = ? AND " &
                           "BLATT >= ? AND " &
                           "BLATT <= ?"

                myCmd2.Parameters.Add("KTR", OdbcType.Char).Value = DD_KTR.Value
                myCmd2.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                myCmd2.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                myCmd2.Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(lcVON01(0)).Trim
                myCmd2.Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(lcBIS01(0)).Trim

                myCmd2.CommandType = CommandType.Text

                Try
                    ' lnAnzQPos holds the KABMED row count, and the summary reports both counts.
                    ' Errors are logged through Fehlermeldung without stopping the save.
                    lnAnzQPos = myCmd2.ExecuteNonQuery

                    ' The summary appears only when at least one entry was changed.
                    If lnAnzQPos > 0 Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es wurden '" & CStr(lnAnzKABMED) & "' Aufmaßblätter geändert.")
                        PutItemID(ASKText, "T1", "Es wurden '" & CStr(lnAnzQPos) & "' Ansätze mit dem Kostenträger '" & DD_KTR.Value & "' geändert.")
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
                Catch ex As Exception
                    Dim ST As New StackTrace()
                    Dim lcHinw As String = ""
                    Dim myFehler As New Fehlermeldung(ST, ex, False, lcHinw)
                End Try
                myCmd2.Dispose()

            End If

        End If

        ' The ARNR prompt appears only when CE_ANR converts through iBSInt to a value above 0. An
        ' empty or zero entry skips it.
        If iBSInt(CE_ANR.Text) > 0 Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die Abschlagnummer '" & CE_ANR.Text & "' in die Ansätze mit der Blattnummer '" & H_BLATT.Value & "' übertragen werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abschlagnummer entfernen")
            PutItemID(ASKText, "B2", "Abbruch")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "?")

            DollarStatus = 0
            ASK()

            ' DollarStatus 1 writes the number into ARNR and 2 clears it. Any other result leaves
            ' KABMED unchanged.
            If DollarStatus = 1 Then


                Dim myCmdARNR As New OdbcCommand
                myCmdARNR.Parameters.Clear()
                myCmdARNR.Connection = cnnPGMKAIBS
                ' Unlike the range update, this one targets only the rows of the current sheet. It
                ' uses the untrimmed H_BLATT value as its key.
                myCmdARNR.CommandText = "UPDATE KABMED SET " &
                           "ARNR = ? WHERE " &
                           "FIRMA = ? AND " &
                           "PROJEKT = ? AND " &
                           "BLATT = ?"

                ' The number is converted by iBSInt before binding, although the parameter is
                ' declared as character type.
                myCmdARNR.Parameters.Add("ARNR", OdbcType.Char).Value = iBSInt(CE_ANR.Text)
                myCmdARNR.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                myCmdARNR.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                myCmdARNR.Parameters.Add("BLATT", OdbcType.Char).Value = H_BLATT.Value

                myCmdARNR.CommandType = CommandType.Text

                Try
                    ' The confirmation shows only when at least one row was changed. Errors go to
                    ' Fehlermeldung.
                    lnAnzQPos = myCmdARNR.ExecuteNonQuery

                    If lnAnzQPos > 0 Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es wurde bei '" & CStr(lnAnzQPos) & "' Ansätzen die Abschlagnummer '" & CStr(iBSInt(CE_ANR.Text)) & "' eingetragen.")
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
                Catch ex As Exception
                    Dim ST As New StackTrace()
                    Dim lcHinw As String = ""
                    Dim myFehler As New Fehlermeldung(ST, ex, False, lcHinw)
                End Try
                myCmdARNR.Dispose()

            ElseIf DollarStatus = 2 Then

                Dim myCmdARNR As New OdbcCommand
                myCmdARNR.Parameters.Clear()
                myCmdARNR.Connection = cnnPGMKAIBS
                myCmdARNR.CommandText = "UPDATE KABMED SET " &
                           "ARNR = ? WHERE " &
                           "FIRMA = ? AND " &
                           "PROJEKT = ? AND " &
                           "BLATT = ?"

                ' DBNull.Value sets ARNR to NULL on every KABMED row of the sheet.
                myCmdARNR.Parameters.Add("ARNR", OdbcType.Char).Value = DBNull.Value
                myCmdARNR.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                myCmdARNR.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                myCmdARNR.Parameters.Add("BLATT", OdbcType.Char).Value = H_BLATT.Value

                myCmdARNR.CommandType = CommandType.Text

                Try
                    ' The removal count is reported only when it is above 0.
                    lnAnzQPos = myCmdARNR.ExecuteNonQuery

                    If lnAnzQPos > 0 Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es wurde bei '" & CStr(lnAnzQPos) & "' Ansätzen die Abschlagnummer entfernt.")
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

                Catch ex As Exception
                    Dim ST As New StackTrace()
                    Dim lcHinw As String = ""
                    Dim myFehler As New Fehlermeldung(ST, ex, False, lcHinw)
                End Try
                myCmdARNR.Dispose()
            End If

        End If

        ' CE_ANR is cleared whatever the user chose, so the next save does not prompt again until
        ' a new number is entered.
        CE_ANR.Text = ""

        L_ANZ()

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'TEX, AKT, BKZ ändern
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim lnMENG As Decimal = 0.0
        Dim lnMENGE As Decimal = 0.0


        ' The grid search stops at the first BLANZ row whose trimmed BNR equals the sheet. That
        ' row gets TEXT_01 as TEX, the active state as AKT, and a two-letter BKZ for dropdown
        ' indexes 0 to 3. With no matching row the grid is left unchanged.
        For Each row As UltraGridRow In BLANZ.Rows

            If iBSStr(row.Cells("BNR").Value).Trim = iBSStr(H_BLATT.Value).Trim Then

                Try
                    row.Cells("TEX").Value = iBSStr(TEXT_01.Value).Trim

                    If CB_AKTIV.Checked Then
                        row.Cells("AKT").Value = True
                    Else

                        row.Cells("AKT").Value = False
                    End If

                    ' The BKZ codes follow the same index order as the flags set above. An index
                    ' outside 0 to 3 keeps the old BKZ.
                    If DD_MKZ.SelectedIndex = 0 Then
                        row.Cells("BKZ").Value = "FA"
                    ElseIf DD_MKZ.SelectedIndex = 1 Then
                        row.Cells("BKZ").Value = "LV"
                    ElseIf DD_MKZ.SelectedIndex = 2 Then
                        row.Cells("BKZ").Value = "VA"
                    ElseIf DD_MKZ.SelectedIndex = 3 Then
                        row.Cells("BKZ").Value = "GS"
                    End If


                Catch exc As Exception

                End Try

                Exit For
            End If
        Next

        ' L_HOLE_AK runs only after the database writes and the grid update, and focus then
        ' returns to H_BLATT.
        L_HOLE_AK()

        H_BLATT.Focus()

    End Sub


End Class
