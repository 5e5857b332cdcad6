' Loads header data for the current project. L_HOLE_KA reads every KABKOA row for the firm and
' project into dtKABKOA_ALLE, then copies a label, two yes/no flags and a factor for each of slots
' 1 to 9 into the form's k1_ to k9_ fields. Slots without a row get fixed defaults. L_ANZ_NO looks
' up the KABPON row of the current position OZAktuell, shows its hint or note in NOTIZ, and alerts
' the user when a hint exists. Both query cnnPGMKAIBS with firm and project parameters and report
' errors through Fehlermeldung instead of throwing.
Imports GL

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "================================================================================= Kopfdaten holen"

#Region "....................................................................................L_HOLE_KA"
    ''' <summary>
    ''' Refills dtKABKOA_ALLE and then fills the nine slot field groups. Each slot is resolved on
    ''' its own, so a missing slot does not change the values of the others.
    ''' </summary>
    Private Sub L_HOLE_KA()

        Dim ma As New Odbc.OdbcCommand : ma.Parameters.Clear()
        Try
            ma.Connection = cnnPGMKAIBS
            ' Ordering by GRUPPE and then NUMMER fixes the row positions. This matters because the
            ' slot values below are read from dtKABKOA_ALLE by row index.
            ma.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY GRUPPE ASC, NUMMER ASC"
            ma.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            ma.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ma.CommandType = CommandType.Text
            daKABKOA_ALLE.SelectCommand = ma
            dtKABKOA_ALLE = New DataTable
            daKABKOA_ALLE.Fill(dtKABKOA_ALLE)
            ' KABKOA_I holds the last valid row index, so 5 rows give 4 and a project without rows
            ' gives -1.
            KABKOA_I = dtKABKOA_ALLE.Rows.Count - 1
        Catch ex As Exception
            Dim st As New StackTrace
            ' The error is reported but not rethrown, so execution goes on into the slot lookups
            ' with whatever rows dtKABKOA_ALLE holds at that point.
            Dim fm As New Fehlermeldung(st, ex, False, "")
        Finally
            ' The command is disposed on both the success and error paths, even though
            ' daKABKOA_ALLE still refers to it as its SelectCommand.
            If Not ma Is Nothing Then ma.Dispose()
        End Try

        Dim ml As Decimal = 0
        Dim zfak As Decimal = 0
        Dim bfak As Decimal = 0

        Dim ind As Integer = 0
        ' After this call the code reads ind as the row position and treats DollarStatus 0 as
        ' success. Any other status sends the slot to its defaults.
        Call KAS210.KAS210_LEKA("A", "1", ind)
        If DollarStatus = 0 Then
            ml = iBSDec(dtKABKOA_ALLE.Rows(ind)("ML"))
            zfak = iBSDec(dtKABKOA_ALLE.Rows(ind)("ZFAK"))
            bfak = iBSDec(dtKABKOA_ALLE.Rows(ind)("BFAK"))
            k1_bez = iBSStr(dtKABKOA_ALLE.Rows(ind)("KBEZ")).Trim
            ' Flags are kept as the strings T and F. T is the default, and only a MIT_FAK or
            ' MIT_LEI value read as false turns it into F.
            k1_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_FAK")) Then k1_mfa = "F"
            k1_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_LEI")) Then k1_mls = "F"
            ' Slot 1 alone stores a product instead of the raw factor: ML times BFAK, rounded to
            ' two places with halves going away from zero. For example, ML 12.345 with BFAK 1
            ' gives 12.35, and ML 2.5 with BFAK 0.333 gives 0.8325, then 0.83.
            k1_mlb = Math.Round((ml * bfak), 2, MidpointRounding.AwayFromZero)
        Else
            ' An unassigned slot shows the label Nicht belegt, sets both flags to T and uses a
            ' neutral factor of 1.
            k1_bez = "Nicht belegt"
            k1_mfa = "T"
            k1_mls = "T"
            k1_mlb = 1
        End If

        ' Slots 2 to 9 follow the same pattern but keep BFAK unchanged, without ML or rounding.
        ' The same ind variable is passed again, so each slot relies on the call to set it anew.
        Call KAS210.KAS210_LEKA("A", "2", ind)
        If DollarStatus = 0 Then
            k2_bez = iBSStr(dtKABKOA_ALLE.Rows(ind)("KBEZ")).Trim
            k2_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_FAK")) Then k2_mfa = "F"
            k2_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_LEI")) Then k2_mls = "F"
            k2_bfa = iBSDec(dtKABKOA_ALLE.Rows(ind)("BFAK"))
        Else
            k2_bez = "Nicht belegt"
            k2_mfa = "T"
            k2_mls = "T"
            k2_bfa = 1
        End If

        Call KAS210.KAS210_LEKA("A", "3", ind)
        If DollarStatus = 0 Then
            k3_bez = iBSStr(dtKABKOA_ALLE.Rows(ind)("KBEZ")).Trim
            k3_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_FAK")) Then k3_mfa = "F"
            k3_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_LEI")) Then k3_mls = "F"
            k3_bfa = iBSDec(dtKABKOA_ALLE.Rows(ind)("BFAK"))
        Else
            k3_bez = "Nicht belegt"
            k3_mfa = "T"
            k3_mls = "T"
            k3_bfa = 1
        End If

        Call KAS210.KAS210_LEKA("A", "4", ind)
        If DollarStatus = 0 Then
            k4_bez = iBSStr(dtKABKOA_ALLE.Rows(ind)("KBEZ")).Trim
            k4_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_FAK")) Then k4_mfa = "F"
            k4_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_LEI")) Then k4_mls = "F"
            k4_bfa = iBSDec(dtKABKOA_ALLE.Rows(ind)("BFAK"))
        Else
            k4_bez = "Nicht belegt"
            k4_mfa = "T"
            k4_mls = "T"
            k4_bfa = 1
        End If

        Call KAS210.KAS210_LEKA("A", "5", ind)
        If DollarStatus = 0 Then
            k5_bez = iBSStr(dtKABKOA_ALLE.Rows(ind)("KBEZ")).Trim
            k5_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_FAK")) Then k5_mfa = "F"
            k5_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_LEI")) Then k5_mls = "F"
            k5_bfa = iBSDec(dtKABKOA_ALLE.Rows(ind)("BFAK"))
        Else
            k5_bez = "Nicht belegt"
            k5_mfa = "T"
            k5_mls = "T"
            k5_bfa = 1
        End If

        Call KAS210.KAS210_LEKA("A", "6", ind)
        If DollarStatus = 0 Then
            k6_bez = iBSStr(dtKABKOA_ALLE.Rows(ind)("KBEZ")).Trim
            k6_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_FAK")) Then k6_mfa = "F"
            k6_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_LEI")) Then k6_mls = "F"
            k6_bfa = iBSDec(dtKABKOA_ALLE.Rows(ind)("BFAK"))
        Else
            k6_bez = "Nicht belegt"
            k6_mfa = "T"
            k6_mls = "T"
            k6_bfa = 1
        End If

        Call KAS210.KAS210_LEKA("A", "7", ind)
        If DollarStatus = 0 Then
            k7_bez = iBSStr(dtKABKOA_ALLE.Rows(ind)("KBEZ")).Trim
            k7_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_FAK")) Then k7_mfa = "F"
            k7_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_LEI")) Then k7_mls = "F"
            k7_bfa = iBSDec(dtKABKOA_ALLE.Rows(ind)("BFAK"))
        Else
            k7_bez = "Nicht belegt"
            k7_mfa = "T"
            k7_mls = "T"
            k7_bfa = 1
        End If

        Call KAS210.KAS210_LEKA("A", "8", ind)
        If DollarStatus = 0 Then
            k8_bez = iBSStr(dtKABKOA_ALLE.Rows(ind)("KBEZ")).Trim
            k8_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_FAK")) Then k8_mfa = "F"
            k8_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_LEI")) Then k8_mls = "F"
            k8_bfa = iBSDec(dtKABKOA_ALLE.Rows(ind)("BFAK"))
        Else
            k8_bez = "Nicht belegt"
            k8_mfa = "T"
            k8_mls = "T"
            k8_bfa = 1
        End If

        Call KAS210.KAS210_LEKA("A", "9", ind)
        If DollarStatus = 0 Then
            k9_bez = iBSStr(dtKABKOA_ALLE.Rows(ind)("KBEZ")).Trim
            k9_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_FAK")) Then k9_mfa = "F"
            k9_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_LEI")) Then k9_mls = "F"
            k9_bfa = iBSDec(dtKABKOA_ALLE.Rows(ind)("BFAK"))
        Else
            k9_bez = "Nicht belegt"
            k9_mfa = "T"
            k9_mls = "T"
            k9_bfa = 1
        End If

    End Sub
#End Region

#End Region

#Region "---------------------------------------------------------------------------------L_ANZ_NO"
    ''' <summary>
    ''' Shows the note for position OZAktuell and sets notiz_nicht_da to record whether a KABPON row
    ''' exists for it.
    ''' </summary>
    Private Sub L_ANZ_NO()


        ' Both values are reset first, so an empty or failed lookup leaves an empty note marked as
        ' missing instead of the previous position's text.
        NOTIZ.Value = ""
        notiz_nicht_da = True

        Dim ma As New Odbc.OdbcCommand
        Try
            ma.Connection = cnnPGMKAIBS
            ma.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            ma.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            ma.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ma.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
            ma.CommandType = CommandType.Text
            daKABPON.SelectCommand = ma
            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)
            ' Only the first matching row is used, even if the query returns several.
            If dtKABPON.Rows.Count > 0 Then
                notiz_nicht_da = False
                ' A nonblank HINWEIS takes precedence over NOTIZ and also raises the alert dialog.
                ' A blank HINWEIS just shows the trimmed NOTIZ.
                If iBSStr(dtKABPON.Rows(0)("HINWEIS")).Trim = "" Then
                    NOTIZ.Value = iBSStr(dtKABPON.Rows(0)("NOTIZ")).Trim
                Else
                    NOTIZ.Value = iBSStr(dtKABPON.Rows(0)("HINWEIS")).Trim
                    ASKText = ""
                    ' ASKText is built from keyed items: T0 holds the message, T1 to T5 stay
                    ' blank, B0 is the only labeled button, and BI is set to I.
                    PutItemID(ASKText, "T0", "Diese Position enthält Hinweistexte zu den nachfolgenden Positionen!")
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
                    BAR_Subs.ASK()
                End If
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            ' Exit Sub inside Catch still runs the Finally block, so the command is disposed on
            ' the error path too. NOTIZ stays empty unless the failure came after it was assigned.
            Exit Sub
        Finally
            If Not ma Is Nothing Then ma.Dispose()
        End Try

    End Sub
#End Region

End Class
