' Handles one click of the form's confirm button. When CB_REB is checked, it tidies the five input
' values, gets formula text from KABME310.L_REB, hands it to L_ME_AW while it still holds a
' digit-letter-digit pattern, evaluates it with rechnen, applies FAKTOR and appends one row to
' KABMED through dtKABMED and daKABMED. When CB_REB is unchecked, it only copies form inputs into
' the shared KABME310_* fields. Both paths then call L_KABFO310 on the owning KABME310 form, clear
' the shared fields and inputs, and, when KABME310_SME is set, may rewrite KABMED rows directly
' over ODBC. Evaluation and save failures leave the method early, so the reset never runs.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABFO310
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        Dim ZWERG As Decimal = 0
        ' The shared results are cleared first so that nothing from an earlier click leaks into
        ' this run or into the owner's L_KABFO310 call.
        KABME310_REB = False
        KABME310_ADRESSE = ""
        F8.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        ' The 100 ms pause comes after Refresh so the new button colour is painted before the
        ' blocking work starts.
        System.Threading.Thread.Sleep(100)

        If CB_REB.Checked Then
            KABME310_REB = True
            ' F11's click handler runs synchronously here, so ADRESSE is read on the next line
            ' only after that handler has finished.
            If ADRESSE.Value = "" Then
                F11.PerformClick()
            End If
            KABME310_ADRESSE = ADRESSE.Value
RELATIV:
            ' The empty check guards Substring(0, 1), which throws on an empty string. A trimmed
            ' value such as " ,5" becomes "0,5". The same step repeats for E02 to E05.
            If GLModule.iBSStr(E01.Value).Trim <> "" Then
                If GLModule.iBSStr(E01.Value).Trim.Substring(0, 1) = "," Then
                    E01.Value = "0" & GLModule.iBSStr(E01.Value).Trim
                End If
            End If
            If GLModule.iBSStr(E02.Value).Trim <> "" Then
                If GLModule.iBSStr(E02.Value).Trim.Substring(0, 1) = "," Then
                    E02.Value = "0" & GLModule.iBSStr(E02.Value).Trim
                End If
            End If
            If GLModule.iBSStr(E03.Value).Trim <> "" Then
                If GLModule.iBSStr(E03.Value).Trim.Substring(0, 1) = "," Then
                    E03.Value = "0" & GLModule.iBSStr(E03.Value).Trim
                End If
            End If
            If GLModule.iBSStr(E04.Value).Trim <> "" Then
                If GLModule.iBSStr(E04.Value).Trim.Substring(0, 1) = "," Then
                    E04.Value = "0" & GLModule.iBSStr(E04.Value).Trim
                End If
            End If
            If GLModule.iBSStr(E05.Value).Trim <> "" Then
                If GLModule.iBSStr(E05.Value).Trim.Substring(0, 1) = "," Then
                    E05.Value = "0" & GLModule.iBSStr(E05.Value).Trim
                End If
            End If
            Dim FOR_Aus As String = ""
            Dim FaktorWert As Decimal = 0
            ' The formula text checked and evaluated below is whatever FOR_Aus holds after this
            ' call.
            KABME310.L_REB(GLModule.iBSInt(FNR.Value), E01.Value, E02.Value, E03.Value, E04.Value, E05.Value, R01.Value, R02.Value, R03.Value, R04.Value, R05.Value, FOR_Aus)
            ' A status of -1 only triggers a warning ("W"). Execution carries on with the formula
            ' as it is, and the status is reset to 0 before the dialog opens.
            If BAR_Global.DollarStatus = -1 Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "In der Formel sind nicht alle benötigten Werte vorhanden.")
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
                ASK()
            End If
            ' The five slots are cleared before the loop. When the row is written, a non-empty
            ' slot stores ADRn instead of WERTn.
            adr1 = ""
            adr2 = ""
            adr3 = ""
            adr4 = ""
            adr5 = ""
            ' The loop repeats while the text holds one to four digits, an uppercase letter and
            ' another digit. For example, "2*10B3" matches. The loop relies on L_ME_AW either
            ' changing FOR_Aus or setting a negative status; otherwise it never ends.
            Do While FOR_Aus Like "*#[A-Z]#*" Or FOR_Aus Like "*##[A-Z]#*" Or FOR_Aus Like "*###[A-Z]#*" Or FOR_Aus Like "*####[A-Z]#*"
                L_ME_AW(FOR_Aus)
                ' A negative status stops the method without evaluating or saving anything, and
                ' gives focus back to the first input.
                If BAR_Global.DollarStatus < 0 Then
                    F8.BackColor = BAR_Global.F8_FARBE_H
                    E01.Focus()
                    Exit Sub
                End If
            Loop
            Try
                '' Das ist wirkungslos
                FOR_Aus.Replace("PI", "pi")
                FOR_Aus.Replace("SIN", "sin")
                FOR_Aus.Replace("TAN", "tan")
            Catch exx As Exception
                Exit Sub
            End Try
            rechner1 = New rechnen
            Try
                ' The result is rounded to KABME310_NAKO decimals, with midpoints rounded away
                ' from zero. For example, 2.345 with 2 decimals gives 2.35.
                ZWERG = Math.Round(rechner1.Eval(FOR_Aus, BAR_Global.GRADEINGABEN), KABME310_NAKO, MidpointRounding.AwayFromZero)
                FaktorWert = iBSDec(FAKTOR.Value)
                ' A factor of 0 leaves the result as it is. Any other factor multiplies it, and
                ' the product is rounded again. For example, 2.35 × -2 gives -4.70.
                If FaktorWert = 0 Then
                Else
                    ZWERG = Math.Round(ZWERG * FaktorWert, KABME310_NAKO, MidpointRounding.AwayFromZero)
                End If
            Catch ex As Exception
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Fehler bei der Auswertung von:")
                PutItemID(BAR_Global.ASKText, "T1", FOR_Aus)
                PutItemID(BAR_Global.ASKText, "T2", "Bitte überprüfen!")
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
                ASK()
                F8.BackColor = BAR_Global.F8_FARBE_H
                E01.Focus()
                Exit Sub
            End Try
            Dim drKABMED As DataRow = dtKABMED.NewRow
            Try
                With drKABMED
                    .Item("FIRMA") = BAR_Global.PR_FIRMA
                    .Item("PROJEKT") = BAR_Global.PROJEKT_NR
                    .Item("BLATT") = BLATT.Value
                    .Item("ADRESSE") = iBSStr(ADRESSE.Value).Trim
                    .Item("FORMEL") = iBSInt(FNR.Value)
                    .Item("OZ") = KABME310_OZ
                    .Item("MKZ") = 3
                    .Item("KZ") = KZ.Value
                    .Item("KOMMENTAR") = KOM_9.Value
                    ' For each of the five slots, either ADRn or WERTn is set, never both. WERTn
                    ' becomes DBNull when its input is empty.
                    If adr1 = "" Then
                        If E01.Value = "" Then
                            .Item("WERT1") = DBNull.Value
                        Else
                            .Item("WERT1") = iBSDec(E01.Value)
                        End If
                    Else
                        .Item("ADR1") = adr1
                    End If
                    If adr2 = "" Then
                        If E02.Value = "" Then
                            .Item("WERT2") = DBNull.Value
                        Else
                            .Item("WERT2") = iBSDec(E02.Value)
                        End If
                    Else
                        .Item("ADR2") = adr2
                    End If
                    If adr3 = "" Then
                        If E03.Value = "" Then
                            .Item("WERT3") = DBNull.Value
                        Else
                            .Item("WERT3") = iBSDec(E03.Value)
                        End If
                    Else
                        .Item("ADR3") = adr3
                    End If
                    If adr4 = "" Then
                        If E04.Value = "" Then
                            .Item("WERT4") = DBNull.Value
                        Else
                            .Item("WERT4") = iBSDec(E04.Value)
                        End If
                    Else
                        .Item("ADR4") = adr4
                    End If
                    If adr5 = "" Then
                        If E05.Value = "" Then
                            .Item("WERT5") = DBNull.Value
                        Else
                            .Item("WERT5") = iBSDec(E05.Value)
                        End If
                    Else
                        .Item("ADR5") = adr5
                    End If
                    .Item("RZ1") = R01.Value
                    .Item("RZ2") = R02.Value
                    .Item("RZ3") = R03.Value
                    .Item("RZ4") = R04.Value
                    .Item("RZ5") = R05.Value
                    .Item("ERG") = ZWERG
                    .Item("ZSU") = 0
                    ' A negative factor is stored as its absolute value with VZ "-". For example,
                    ' -2 is stored as FAKTOR 2 and VZ "-". ERG already carries the sign from the
                    ' multiplication above.
                    If iBSDec(FAKTOR.Value) < 0 Then
                        .Item("FAKTOR") = iBSDec(FAKTOR.Value) * -1
                        .Item("VZ") = "-"
                    Else
                        .Item("FAKTOR") = iBSDec(FAKTOR.Value)
                    End If
                    .Item("DATUM") = Date.Today
                    .Item("ERFASSER") = AppVar.BENUTZER
                    .Item("KTR") = KABME310_KTR
                End With
                ' The row is added to the local table before Update sends it to the database. A
                ' failed Update is reported through Fehlermeldung and exits, which skips the reset
                ' below.
                dtKABMED.Rows.Add(drKABMED)
                Try
                    daKABMED.Update(dtKABMED)
                Catch ex As Exception
                    Dim stack As New StackTrace
                    Dim fehler1 As New Fehlermeldung(stack, ex, False, "")
                    Exit Sub
                End Try
            Catch ex As Exception
                Dim stack As New StackTrace
                Dim fehler1 As New Fehlermeldung(stack, ex, False, "")
                Exit Sub
            Finally
            End Try
        Else
            ' An empty ADRESSE leaves KABME310_ADRESSE at the empty string set at the start.
            If ADRESSE.Value <> "" Then
                KABME310_ADRESSE = ADRESSE.Value
            End If
            ' When KABME310_KZ is "*", the KZ, comment, factor and term fields are not copied.
            If KABME310_KZ = "*" Then
            Else
                KABME310_KZ = KZ.Value
                KABME310_KOM_9 = KOM_9.Value
                KABME310_FAKTOR = FAKTOR.Value
                KABME310_TERM = FOR_AUF.Text
            End If
        End If
        Try
            ' Any exception from the cast or from L_KABFO310 is caught and ignored, and the reset
            ' continues.
            CType(Me.Owner, KABME310).L_KABFO310()
        Catch ex As Exception
        End Try
        KABME310_KZ = ""
        KABME310_ADRESSE = ""
        ADRESSE.Value = ""
        KABME310_KOM_9 = ""
        KABME310_FAKTOR = ""
        KABME310_TERM = ""
        FOANZ.Enabled = True
        RBANZ.Enabled = True
        FNR.Enabled = True
        FNR.Value = ""
        ' KZ is captured before the control is cleared because the KABMED update below decides on
        ' its earlier value.
        Dim KZ_Wert As String = iBSStr(KZ.Value)
        KZ.Value = ""
        KOM_9.Value = ""
        FAKTOR.Value = ""
        FOR_AUF.Text = ""
        L_EIN_INI()
        If KABME310_SME Then
            ' Runs only when the entry's KZ was empty, "Z", "E" or "P". Every KABMED row for the
            ' current firm, project and OZAktuell with KZ "S" gets KZ "*", has TERM moved into KOM
            ' and TERM emptied, and has ERG set to 0.
            If KZ_Wert = "" Or KZ_Wert = "Z" Or KZ_Wert = "E" Or KZ_Wert = "P" Then
                Dim cmdKABMED As OdbcCommand = New OdbcCommand
                Try
                    cmdKABMED.Connection = cnnPGMKAIBS
                    cmdKABMED.Parameters.Clear()
                    cmdKABMED.CommandText = "UPDATE KABMED SET KZ = '*', KOM = TERM, TERM = '', ERG = 0 WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KZ = ?"
                    ' ODBC binds "?" placeholders by position, so these Add calls must stay in the
                    ' same order as FIRMA, PROJEKT, OZ and KZ in the WHERE clause.
                    cmdKABMED.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmdKABMED.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    cmdKABMED.Parameters.Add("OZ", OdbcType.Char).Value = BAR_Global.OZAktuell
                    cmdKABMED.Parameters.Add("KZ", OdbcType.Char).Value = "S"
                    cmdKABMED.CommandType = CommandType.Text
                    cmdKABMED.ExecuteNonQuery()
                Catch exx As Exception
                Finally
                    If Not IsNothing(cmdKABMED) Then cmdKABMED.Dispose()
                End Try
            End If
        End If
        ' Triggering F4 comes last, after all fields and inputs have been reset.
        If tsm_NFE.Checked Then F4.PerformClick()
        F8.BackColor = BAR_Global.F8_FARBE_H
    End Sub

End Class
