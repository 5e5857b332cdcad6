' Adds up hours and costs for a range of positions of the current company and project, grouped by
' main cost type 1 to 9, and shows the totals on the form. L_ANZ_ST reads the positions whose OZ
' lies in the given range and whose KZ_STUFE flag is false. For each position it reads the
' activity-list rows, and for each of those the calculation entries. Every query goes through ODBC
' on the shared connection cnnPGMKAIBS. Each entry is priced with its cost-type row in
' dtKABKOA_ALLE, which KAS210.KAS210_LEKA locates, and added to one of nine cost sums and to one
' hour sum. Problems are reported through ASKText and ASK, with DollarStatus as the shared status
' value, and the results go to the KAANZ labels.
Imports GL
Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "DB Objekte"

#End Region

#Region "Anzeige der Stufe"
    ''' <summary>
    ''' _svon and _sbis are inclusive bounds on OZ, bound as character values, so the database
    ''' compares them as strings and not as numbers. If _svon sorts after _sbis, no row matches and
    ''' the empty-range message below is shown. DollarStatus is -1 on return only when no position
    ''' was found.
    ''' </summary>
    Sub L_ANZ_ST(ByVal _svon As String, ByVal _sbis As String)

        TLEIN.Hide()
        Cursor.Current = Cursors.WaitCursor
        ' DollarStatus is shared with ASK and KAS210_LEKA. It starts at 0 so that a negative value
        ' left over from an earlier call is not read as a failed cost-type lookup below.
        DollarStatus = 0

        '  **** Es dürfen NEP-Stellen nicht gerechnet werden. Die Stunden nicht zählen und die Kosten überhaupt nicht rechnen!

        Dim ka_anz_bef As Boolean = False
        Dim ka1 As String
        Dim ml As Decimal
        Dim zfak As Decimal
        Dim kof As Decimal
        Dim beifak As Decimal
        Dim beif As Decimal
        Dim fak As Decimal
        Dim lei As Decimal
        Dim bf As Decimal
        Dim lt As Decimal
        Dim art As String
        Dim mit_fak_gerechnet As String
        Dim lei_gerechnet As String
        Dim LV_MENGE As Decimal

        ' There are nine cost sums, one per main cost type, and one hour sum, ksummeh, that all of
        ' them share. An entry adds to these only when it is routed to a bucket in the chain near
        ' the end of the loop.
        Dim ksumme1 As Decimal = 0
        Dim ksumme2 As Decimal = 0
        Dim ksumme3 As Decimal = 0
        Dim ksumme4 As Decimal = 0
        Dim ksumme5 As Decimal = 0
        Dim ksumme6 As Decimal = 0
        Dim ksumme7 As Decimal = 0
        Dim ksumme8 As Decimal = 0
        Dim ksumme9 As Decimal = 0
        Dim ksummeh As Decimal = 0

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS

            ' ODBC binds the ? placeholders by position, so the parameters must be added in
            ' exactly this order. The two parameters both named "OZ" are therefore harmless: the
            ' first is the lower bound and the second the upper bound.
            cmd.CommandText = "SELECT * FROM KABPOS WHERE " _
                                    & "FIRMA = ? AND " _
                                    & "PROJEKT = ? AND " _
                                    & "OZ >= ? AND " _
                                    & "OZ <= ? AND " _
                                    & "KZ_STUFE = ? ORDER BY OZ"

            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _svon
            cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _sbis
            ' This is the fifth parameter, which binds KZ_STUFE to false through the helper.
            DBZugriff.MacheCmdParameterBool(cmd, "KZ_STUFE", False)

            cmd.CommandType = CommandType.Text
            daKABPOS_STUFE.SelectCommand = cmd
            ' The form-level adapter and table are reused. Each call replaces dtKABPOS_STUFE with
            ' a new table, so rows from an earlier range never mix in.
            dtKABPOS_STUFE = New DataTable

            daKABPOS_STUFE.Fill(dtKABPOS_STUFE)

            ' With no positions the method shows an information message and returns before the
            ' progress bar is started. DollarStatus is set to -1 after ASK, because ASK is entered
            ' with 0.
            If dtKABPOS_STUFE.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Positionen in der gewählten Stufe vorhanden!")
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
                Call ASK()
                DollarStatus = -1
                Exit Sub
            End If
            ' The progress bar is switched on with one step per position, and UPB advances once at
            ' the top of each iteration.
            L_PB_ANZ("EIN", dtKABPOS_STUFE.Rows.Count)

            For ic = 0 To dtKABPOS_STUFE.Rows.Count - 1
                UPB.PerformStep()
                ' LV_MENGE is reset for every position. Without the reset, a NEP position or one
                ' with an undefined type would inherit the previous position's quantity.
                LV_MENGE = 0

                ' PART is set to the position's type, and the NEP cell is then read from
                ' PART.ActiveRow.
                PART.Value = GLModule.iBSStr(dtKABPOS_STUFE.Rows(ic)("POSART")).Trim
                Try
                    ' A NEP position keeps LV_MENGE 0. Both STD1 and KOS1 are multiplied by it, so
                    ' all of its entries add zero hours and zero cost, although they are still
                    ' read and checked.
                    If Not iBSBool(PART.ActiveRow.Cells("NEP").Value) Then LV_MENGE = iBSDec(dtKABPOS_STUFE.Rows(ic)("LV_MENGE"))
                Catch _err As Exception
                    ' If the NEP cell cannot be read, a warning is shown and the loop goes on.
                    ' LV_MENGE stays 0, so this position contributes nothing to the sums.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Bei der Position '" & GLModule.iBSStr(dtKABPOS_STUFE.Rows(ic)("OZ")).Trim() _
                                           & "' ist die Positionsart '" _
                                           & GLModule.iBSStr(dtKABPOS_STUFE.Rows(ic)("POSART")).Trim() _
                                           & "' nicht definiert!")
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
                    Call ASK()
                End Try

                '*****************************************
                '** Tätigkeitsliste lesen und für die gewählte
                '** LV-Position aufsummieren 
                '*****************************************

                Dim cmdTL As New Odbc.OdbcCommand
                ' cmdEKT is created once per position and reused for every activity row of that
                ' position. The Finally block disposes of both commands after each position.
                Dim cmdEKT As New Odbc.OdbcCommand

                Try
                    cmdTL.Parameters.Clear()

                    cmdTL.Connection = cnnPGMKAIBS

                    cmdTL.CommandText = "SELECT * FROM KABTL WHERE " _
                                    & "FIRMA = ? AND " _
                                    & "PROJEKT = ? AND " _
                                    & "OZ = ? ORDER BY NR"

                    cmdTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmdTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    ' The activity rows are selected by the position's OZ as read, without
                    ' trimming.
                    cmdTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPOS_STUFE.Rows(ic)("OZ")

                    cmdTL.CommandType = CommandType.Text
                    ' ** Select-Kommando dem DataAdapter übergeben
                    daKABTL.SelectCommand = cmdTL
                    ' ** DataTable instanzieren
                    dtKABTL = New DataTable
                    ' ** DB-Daten in die DataTable laden
                    If daKABTL.Fill(dtKABTL) > 0 Then

                        ' Activity rows are processed in NR order. Each row supplies fak and lei
                        ' for all of its calculation entries.
                        For ict = 0 To dtKABTL.Rows.Count - 1

                            '********************************************
                            '** Das FAK aus der Tätigkeitsliste rechnen **
                            '********************************************

                            fak = iBSDec(dtKABTL.Rows(ict)("FAK"))

                            '*****************************************
                            '** LEI aus der Tätigkeitsliste rechnen 
                            '*****************************************

                            lei = iBSDec(dtKABTL.Rows(ict)("LEI"))
                            ' A LEI of 0 is treated as 1, so the divisor in fak1 can never be
                            ' zero.
                            If lei = 0 Then lei = 1

                            '*****************************************
                            '** Kalkulationseinträge lesen und rechnen 
                            '*****************************************

                            cmdEKT.Parameters.Clear()

                            cmdEKT.Connection = cnnPGMKAIBS

                            cmdEKT.CommandText = "SELECT * FROM KABEKT WHERE " _
                                            & "FIRMA = ? AND " _
                                            & "PROJEKT = ? AND " _
                                            & "OZ = ? AND " _
                                            & "TL = ? ORDER BY NR ASC"

                            ' These four parameters are appended after the Clear above. cmdEKT is
                            ' reused for each activity row, so without that Clear the list would
                            ' grow by four per row and no longer match the four placeholders.
                            cmdEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                            cmdEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                            cmdEKT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPOS_STUFE.Rows(ic)("OZ")
                            ' Calculation entries are linked to the activity row through TL equal
                            ' to the row's NR.
                            cmdEKT.Parameters.Add("TL", Odbc.OdbcType.Int).Value = GLModule.iBSInt(dtKABTL.Rows(ict)("NR"))

                            cmdEKT.CommandType = CommandType.Text
                            ' ** Select-Kommando dem DataAdapter übergeben
                            daKABEKT.SelectCommand = cmdEKT
                            ' ** DataTable instanzieren
                            dtKABEKT = New DataTable
                            ' ** DB-Daten in die DataTable laden
                            If daKABEKT.Fill(dtKABEKT) > 0 Then

                                For icet = 0 To dtKABEKT.Rows.Count - 1

                                    ka1 = GLModule.iBSStr(dtKABEKT.Rows(icet)("KA")).Trim

                                    Dim NO_ka As Integer = 0
                                    '************** Suchen ob KA vorhanden ist
                                    Call KAS210.KAS210_LEKA(AktuelleGruppe, ka1, NO_ka)
                                    ' A negative DollarStatus after the lookup means the cost type
                                    ' was not found. Otherwise NO_ka is used as the row index into
                                    ' dtKABKOA_ALLE for all the cost-type values read below.
                                    If DollarStatus < 0 Then
                                        ASKText = ""
                                        PutItemID(ASKText, "T0", "Die Kostenart '" & ka1 & "' ist nicht vorhanden!")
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
                                        ' DollarStatus is set back to 0 here so that the failed
                                        ' lookup does not leave a negative status behind for ASK
                                        ' or for the next lookup.
                                        DollarStatus = 0
                                        Call ASK()
                                        ' This Exit For leaves only the entry loop of the current
                                        ' activity row. Its remaining entries are skipped, and
                                        ' processing continues with the next activity row.
                                        Exit For
                                    End If
                                    art = GLModule.iBSStr(dtKABKOA_ALLE.Rows(NO_ka)("ART")).Trim
                                    ml = iBSDec(dtKABKOA_ALLE.Rows(NO_ka)("ML"))
                                    zfak = iBSDec(dtKABKOA_ALLE.Rows(NO_ka)("ZFAK"))
                                    beif = iBSDec(dtKABKOA_ALLE.Rows(NO_ka)("BFAK"))
                                    ' beifak is the cost-type rate times its factor, rounded to
                                    ' cents. For example, ML 40 and BFAK 1.1 give 44.00.
                                    beifak = Math.Round(ml * beif, 2, MidpointRounding.AwayFromZero)
                                    mit_fak_gerechnet = "T"
                                    If Not iBSBool((dtKABKOA_ALLE.Rows(NO_ka)("MIT_FAK"))) Then mit_fak_gerechnet = "F"

                                    lei_gerechnet = "T"
                                    If Not iBSBool((dtKABKOA_ALLE.Rows(NO_ka)("MIT_LEI"))) Then lei_gerechnet = "F"

                                    lt = iBSDec(dtKABEKT.Rows(icet)("FAK"))

                                    ' A blank KOF counts as 1. Any non-blank value is converted as
                                    ' it stands, so a KOF of "0" makes fak1 zero and the entry
                                    ' adds nothing.
                                    If iBSStr(dtKABEKT.Rows(icet)("KOF")).Trim = "" Then
                                        kof = 1
                                    Else
                                        kof = iBSDec(dtKABEKT.Rows(icet)("KOF"))
                                    End If

                                    bf = iBSDec(dtKABEKT.Rows(icet)("LEI"))
                                    ' An entry LEI of 0 is treated as 1, like the activity LEI,
                                    ' which keeps the divisor of fak1 non-zero.
                                    If bf = 0 Then
                                        bf = 1
                                    End If

                                    ' If the cost type is not calculated with FAK, both the entry
                                    ' factor and the activity factor become 1. If it is not
                                    ' calculated with LEI, both divisors become 1.
                                    If mit_fak_gerechnet = "F" Then
                                        lt = 1
                                        fak = 1
                                    End If
                                    If lei_gerechnet = "F" Then
                                        bf = 1
                                        lei = 1
                                    End If

                                    '*******************************
                                    '** Faktor rechnen 1 
                                    '*******************************

                                    Dim fak1 As Decimal = Math.Round((fak * lt * kof) / (lei * bf), 6, MidpointRounding.AwayFromZero)

                                    '*********************************************
                                    '** FAK und LEI aus der Tätigkeitsliste rechnen
                                    '*********************************************

                                    fak = iBSDec(dtKABTL.Rows(ict)("FAK"))
                                    ' fak (on the line above) and lei are reloaded from the
                                    ' activity row because the flag branches may have set them to
                                    ' 1 for the current entry. Without the reload, later entries
                                    ' of the same row would use 1. Example for fak1: fak 2, lt
                                    ' 1.5, kof 1, lei 4 and bf 1 give 3 / 4 = 0.75. With MIT_FAK
                                    ' false the result is 1 / 4 = 0.25.
                                    lei = iBSDec(dtKABTL.Rows(ict)("LEI"))
                                    If lei = 0 Then lei = 1

                                    Dim STD1, KOS1 As Decimal

                                    ' For cost type art "S", hours are computed first and the cost
                                    ' follows from them. For example, STD 2, fak1 0.75 and
                                    ' LV_MENGE 10 give 15.0000 h, and with beifak 44.00 the cost
                                    ' is 660.00.
                                    If art = "S" Then
                                        STD1 = Math.Round(iBSDec(dtKABEKT.Rows(icet)("STD")) * fak1 * LV_MENGE, 4, MidpointRounding.AwayFromZero)
                                        KOS1 = Math.Round(STD1 * beifak, 2, MidpointRounding.AwayFromZero)
                                    Else
                                        STD1 = 0
                                        ' For any other art, no hours are counted and the entry's
                                        ' own KOS is scaled. For example, KOS 5, fak1 0.75, BFAK
                                        ' 1.1 and LV_MENGE 10 give 41.2500.
                                        KOS1 = Math.Round(iBSDec(dtKABEKT.Rows(icet)("KOS")) * fak1 * beif * LV_MENGE, 4, MidpointRounding.AwayFromZero)
                                    End If

                                    ' Cost types "1" to "9" go straight into their own sum. Every
                                    ' routed entry also adds its hours to ksummeh.
                                    If ka1 = "1" Then
                                        ksummeh += STD1
                                        ksumme1 += KOS1
                                    ElseIf ka1 = "2" Then
                                        ksummeh += STD1
                                        ksumme2 += KOS1
                                    ElseIf ka1 = "3" Then
                                        ksummeh += STD1
                                        ksumme3 += KOS1
                                    ElseIf ka1 = "4" Then
                                        ksummeh += STD1
                                        ksumme4 += KOS1
                                    ElseIf ka1 = "5" Then
                                        ksummeh += STD1
                                        ksumme5 += KOS1
                                    ElseIf ka1 = "6" Then
                                        ksummeh += STD1
                                        ksumme6 += KOS1
                                    ElseIf ka1 = "7" Then
                                        ksummeh += STD1
                                        ksumme7 += KOS1
                                    ElseIf ka1 = "8" Then
                                        ksummeh += STD1
                                        ksumme8 += KOS1
                                    ElseIf ka1 = "9" Then
                                        ksummeh += STD1
                                        ksumme9 += KOS1
                                    Else
                                        Dim KA_SUM As String
                                        ' Any other cost type is routed through the main cost type
                                        ' stored in its KA_SUM field, using the same nine buckets.
                                        KA_SUM = GLModule.iBSStr(dtKABKOA_ALLE.Rows(NO_ka)("KA_SUM")).Trim()
                                        If KA_SUM = "1" Then
                                            ksummeh += STD1
                                            ksumme1 += KOS1
                                        ElseIf KA_SUM = "2" Then
                                            ksummeh += STD1
                                            ksumme2 += KOS1
                                        ElseIf KA_SUM = "3" Then
                                            ksummeh += STD1
                                            ksumme3 += KOS1
                                        ElseIf KA_SUM = "4" Then
                                            ksummeh += STD1
                                            ksumme4 += KOS1
                                        ElseIf KA_SUM = "5" Then
                                            ksummeh += STD1
                                            ksumme5 += KOS1
                                        ElseIf KA_SUM = "6" Then
                                            ksummeh += STD1
                                            ksumme6 += KOS1
                                        ElseIf KA_SUM = "7" Then
                                            ksummeh += STD1
                                            ksumme7 += KOS1
                                        ElseIf KA_SUM = "8" Then
                                            ksummeh += STD1
                                            ksumme8 += KOS1
                                        ElseIf KA_SUM = "9" Then
                                            ksummeh += STD1
                                            ksumme9 += KOS1
                                        Else
                                            ' An empty KA_SUM is reported as a missing main cost
                                            ' type. A KA_SUM outside "1" to "9" gets no message.
                                            ' In both cases the entry's hours and cost are left
                                            ' out of every sum.
                                            If KA_SUM = "" Then
                                                ASKText = ""
                                                PutItemID(ASKText, "T0", "Nicht zugeordnete Unterkostenart '" & ka1 & "'. Die Hauptkostenart fehlt!")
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
                                                Call ASK()
                                            Else
                                            End If
                                        End If
                                    End If

                                Next icet
                            End If
                        Next ict
                    End If
                Catch _ERR As Exception
                    ' Any error on one item ends the loop over the items. The totals gathered so far
                    ' are shown, the cursor is reset and the progress bar is switched off.
                    Dim FM As New Fehlermeldung(New StackTrace, _ERR, False, "")
                    Exit For
                Finally
                    ' The Finally block also runs on the Exit For from the catch above, so both
                    ' commands are disposed of even when the position loop is cut short.
                    If Not cmdTL Is Nothing Then cmdTL.Dispose()
                    If Not cmdEKT Is Nothing Then cmdEKT.Dispose()
                End Try
            Next ic
        Catch _ERR As Exception
            ' This catch covers the position query and the loop setup. It returns before the
            ' display block, so no totals are written to the labels.
            Dim FM As New Fehlermeldung(New StackTrace, _ERR, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        ' The totals are displayed even if the position loop ended early on an error, so they may
        ' cover only the positions processed before it.
        KAANZ.Show()
        ' The format "###,###,##0.00" always shows two decimals and at least "0.00", and uses the
        ' current culture's group and decimal separators. For example, 1234.5 becomes 1,234.50
        ' under an English culture.
        KAANZ_SU1.Text = iBSDec(ksumme1).ToString("###,###,##0.00") & " €"
        KAANZ_ST1.Text = iBSDec(ksummeh).ToString("###,###,##0.00") & " h"
        KAANZ_SU2.Text = iBSDec(ksumme2).ToString("###,###,##0.00") & " €"
        KAANZ_SU3.Text = iBSDec(ksumme3).ToString("###,###,##0.00") & " €"
        KAANZ_SU4.Text = iBSDec(ksumme4).ToString("###,###,##0.00") & " €"
        KAANZ_SU5.Text = iBSDec(ksumme5).ToString("###,###,##0.00") & " €"
        KAANZ_SU6.Text = iBSDec(ksumme6).ToString("###,###,##0.00") & " €"
        KAANZ_SU7.Text = iBSDec(ksumme7).ToString("###,###,##0.00") & " €"
        KAANZ_SU8.Text = iBSDec(ksumme8).ToString("###,###,##0.00") & " €"
        KAANZ_SU9.Text = iBSDec(ksumme9).ToString("###,###,##0.00") & " €"
        ' The grand total is the sum of the nine cost buckets only. Hours are shown separately and
        ' never enter it.
        KAANZ_SUM.Text = iBSDec(ksumme1 + ksumme2 + ksumme3 + ksumme4 + ksumme5 + ksumme6 + ksumme7 + ksumme8 + ksumme9).ToString("###,###,##0.00") & " €"

        ' The cursor is reset and the progress bar switched off only on this normal path. The
        ' early returns above skip both.
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)
    End Sub
#End Region


End Class
