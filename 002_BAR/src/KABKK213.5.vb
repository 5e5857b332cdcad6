' Recalculates one short-costing entry for the active row of the OZANZ grid and writes the result
' through three tables in turn. L_RECHNEN first replaces the KABEKT entry for the given number and
' sub-item. It then rebuilds the unit price from the nine KA cells of the active row and stores
' it, with the first cell's value as hours, in KABTL. Finally it updates the position row in
' KABPOS with the new unit and total price. All steps share the connection cnnPGMKAIBS and reuse
' the form's adapter and table fields, which are rebuilt on each call. Each step commits on its
' own, so a failure that leaves the method keeps the writes of the earlier steps.
Imports GL

Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Takes the entry number, the new value and the sub-item number. Numbers 1 to 9 select one of
    ''' the cost type fields k1_koa to k9_koa. The OZ key of every query comes from the OZANZ active
    ''' row, so a row must be active.
    ''' </summary>
    Private Sub L_RECHNEN(ByVal _ekt_nr As Integer, ByVal ek_alt As Decimal, ByVal ek_neu As Decimal, ByVal _tlnr As Integer)
        ' A sub-item of 0 is mapped to 1 before any key is built, so the delete, the KABEKT row
        ' and the KABTL row all use the same number.
        If _tlnr = 0 Then _tlnr = 1

        Dim _std, _kosten As Decimal
        _std = 0D
        _kosten = 0D
        ' Only one of hours and cost carries the new value and the other stays 0. Example: number
        ' 1 with 3.5 gives STD 3.5 and KOS 0, while number 4 with 120 gives STD 0 and KOS 120.
        If _ekt_nr = 1 Then _std = ek_neu Else _kosten = ek_neu

        ' Removes KABEKT rows for this position and sub-item whose KA equals the number. Any error
        ' here is swallowed and the method carries on to the select.
        Using cmdDEL As New Odbc.OdbcCommand
            Try
                cmdDEL.Connection = cnnPGMKAIBS
                cmdDEL.Parameters.Clear()
                cmdDEL.CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? AND KA = ?"
                cmdDEL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdDEL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdDEL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZ.ActiveRow.Cells("OZ").Value
                cmdDEL.Parameters.Add("TL", Odbc.OdbcType.Int).Value = _tlnr
                cmdDEL.Parameters.Add("KA", Odbc.OdbcType.Char).Value = _ekt_nr
                cmdDEL.CommandType = CommandType.Text
                cmdDEL.ExecuteNonQuery()
            Catch ex As Exception

            End Try
        End Using
        ' Looks up the KABEKT row by NR. The command must be the adapter's select before the
        ' builder below runs, because the builder derives the insert, update and delete statements
        ' from it.
        Using cmdMerk As New Odbc.OdbcCommand
            Try
                cmdMerk.Parameters.Clear()
                cmdMerk.Connection = cnnPGMKAIBS
                cmdMerk.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? AND NR = ?"
                cmdMerk.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdMerk.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdMerk.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZ.ActiveRow.Cells("OZ").Value
                cmdMerk.Parameters.Add("TL", Odbc.OdbcType.Int).Value = _tlnr
                cmdMerk.Parameters.Add("NR", Odbc.OdbcType.Int).Value = _ekt_nr
                cmdMerk.CommandType = CommandType.Text
                daKABEKT.SelectCommand = cmdMerk

                dtKABEKT = New DataTable
                Try
                    Dim BUILDER As New Odbc.OdbcCommandBuilder(daKABEKT)
                    daKABEKT.InsertCommand = BUILDER.GetInsertCommand(True)
                    daKABEKT.UpdateCommand = BUILDER.GetUpdateCommand(True)
                    daKABEKT.DeleteCommand = BUILDER.GetDeleteCommand(True)
                Catch EX As Exception
                    Dim st As New StackTrace
                    Dim fm As New Fehlermeldung(st, EX, False, "")
                    ' A builder failure hands the stack trace and exception to Fehlermeldung and
                    ' leaves the method before this step reads or writes anything, so later tables
                    ' and grid cells stay unchanged.
                    Exit Sub
                Finally

                End Try

                ' Fill returns the number of rows loaded. Zero means no entry exists yet, so a
                ' full row with fixed defaults is built. Otherwise only STD and KOS of the first
                ' loaded row are overwritten.
                If daKABEKT.Fill(dtKABEKT) = 0 Then
                    Dim DR As DataRow
                    DR = dtKABEKT.NewRow
                    DR.Item("FIRMA") = PR_FIRMA
                    DR.Item("PROJEKT") = PROJEKT_NR
                    DR.Item("OZ") = OZANZ.ActiveRow.Cells("OZ").Value
                    DR.Item("TL") = _tlnr
                    DR.Item("NR") = _ekt_nr
                    ' The cost type comes from the k1_koa to k9_koa field matching the number. For
                    ' a number outside 1 to 9, KA is not assigned here.
                    If _ekt_nr = 1 Then DR.Item("KA") = k1_koa _
                        Else If _ekt_nr = 2 Then DR.Item("KA") = k2_koa _
                        Else If _ekt_nr = 3 Then DR.Item("KA") = k3_koa _
                        Else If _ekt_nr = 4 Then DR.Item("KA") = k4_koa _
                        Else If _ekt_nr = 5 Then DR.Item("KA") = k5_koa _
                        Else If _ekt_nr = 6 Then DR.Item("KA") = k6_koa _
                        Else If _ekt_nr = 7 Then DR.Item("KA") = k7_koa _
                        Else If _ekt_nr = 8 Then DR.Item("KA") = k8_koa _
                        Else If _ekt_nr = 9 Then DR.Item("KA") = k9_koa
                    DR.Item("KOS") = _kosten
                    DR.Item("STD") = _std
                    DR.Item("ART") = ""
                    DR.Item("STAMM") = ""
                    DR.Item("KATALOG") = ""
                    DR.Item("VAR") = ""
                    DR.Item("BA") = 0
                    DR.Item("BEZ") = ""
                    DR.Item("BEZ_LI") = ""
                    DR.Item("LINR") = 0
                    DR.Item("ME") = ""
                    DR.Item("RAF") = ""
                    DR.Item("RAL") = ""
                    DR.Item("FAK") = 1
                    DR.Item("LEI") = 1
                    DR.Item("KOF") = 1
                    DR.Item("KATALOG") = ""
                    DR.Item("GRUPPE") = 0
                    DR.Item("FORMEL") = ""
                    DR.Item("U_VERSION") = ""

                    dtKABEKT.Rows.Add(DR)
                Else
                    dtKABEKT.Rows(0).Item("STD") = _std
                    dtKABEKT.Rows(0).Item("KOS") = _kosten
                End If
                ' Update sends the added row through the generated insert, or the changed row
                ' through the generated update. Until this call, nothing from this step reaches
                ' the database.
                daKABEKT.Update(dtKABEKT)
            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

        End Using
        ' _ek_te takes only the KA01 value, which is later stored as hours in KABTL and KABPOS. If
        ' that cell cannot be read, it stays 0.
        Dim _ek_te As Decimal = 0D
        Dim k1_ep_te, k2_ep_te, k3_ep_te, k4_ep_te, k5_ep_te, k6_ep_te, k7_ep_te, k8_ep_te, k9_ep_te As Decimal
        Try
            ' Each cell is read in its own Try, so an empty or non-numeric cell counts as 0
            ' without affecting the others.
            k1_ep_te = OZANZ.ActiveRow.Cells("KA01").Value
            _ek_te = k1_ep_te
        Catch ex As Exception
            k1_ep_te = 0
        End Try
        Try
            k2_ep_te = OZANZ.ActiveRow.Cells("KA02").Value
        Catch ex As Exception
            k2_ep_te = 0
        End Try
        Try
            k3_ep_te = OZANZ.ActiveRow.Cells("KA03").Value
        Catch ex As Exception
            k3_ep_te = 0
        End Try
        Try
            k4_ep_te = OZANZ.ActiveRow.Cells("KA04").Value
        Catch ex As Exception
            k4_ep_te = 0
        End Try
        Try
            k5_ep_te = OZANZ.ActiveRow.Cells("KA05").Value
        Catch ex As Exception
            k5_ep_te = 0
        End Try
        Try
            k6_ep_te = OZANZ.ActiveRow.Cells("KA06").Value
        Catch ex As Exception
            k6_ep_te = 0
        End Try
        Try
            k7_ep_te = OZANZ.ActiveRow.Cells("KA07").Value
        Catch ex As Exception
            k7_ep_te = 0
        End Try
        Try
            k8_ep_te = OZANZ.ActiveRow.Cells("KA08").Value
        Catch ex As Exception
            k8_ep_te = 0
        End Try
        Try
            k9_ep_te = OZANZ.ActiveRow.Cells("KA09").Value
        Catch ex As Exception
            k9_ep_te = 0
        End Try

        ' Each KA value is multiplied by its factor kN_zuf and rounded to two places before
        ' summing, so the total can differ from rounding the sum once. Example: KA01 2.5 times 40
        ' gives 100.00, and KA02 10.005 times 1 rounds away from zero to 10.01. With the rest 0,
        ' ep_ka is 110.01.
        Dim ep_ka As Decimal = Math.Round(k1_ep_te * k1_zuf, 2, MidpointRounding.AwayFromZero) +
                            Math.Round(k2_ep_te * k2_zuf, 2, MidpointRounding.AwayFromZero) +
                            Math.Round(k3_ep_te * k3_zuf, 2, MidpointRounding.AwayFromZero) +
                            Math.Round(k4_ep_te * k4_zuf, 2, MidpointRounding.AwayFromZero) +
                            Math.Round(k5_ep_te * k5_zuf, 2, MidpointRounding.AwayFromZero) +
                            Math.Round(k6_ep_te * k6_zuf, 2, MidpointRounding.AwayFromZero) +
                            Math.Round(k7_ep_te * k7_zuf, 2, MidpointRounding.AwayFromZero) +
                            Math.Round(k8_ep_te * k8_zuf, 2, MidpointRounding.AwayFromZero) +
                            Math.Round(k9_ep_te * k9_zuf, 2, MidpointRounding.AwayFromZero)
        ' The grid gets the price as text with group separators and two decimals. Example: 1234.5
        ' becomes 1,234.50 under an English culture.
        OZANZ.ActiveRow.Cells("EP__").Value = ep_ka.ToString("###,###,##0.00")

        ' Uses the same select, builder and fill pattern for the KABTL row of this sub-item. This
        ' table is keyed by NR rather than TL.
        Using cmdMerk As New Odbc.OdbcCommand
            Try
                cmdMerk.Parameters.Clear()
                cmdMerk.Connection = cnnPGMKAIBS
                cmdMerk.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
                cmdMerk.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdMerk.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdMerk.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZ.ActiveRow.Cells("OZ").Value
                cmdMerk.Parameters.Add("NR", Odbc.OdbcType.Int).Value = _tlnr
                cmdMerk.CommandType = CommandType.Text
                daKABTL.SelectCommand = cmdMerk

                dtKABTL = New DataTable
                Try
                    Dim BUILDER As New Odbc.OdbcCommandBuilder(daKABTL)
                    daKABTL.InsertCommand = BUILDER.GetInsertCommand(True)
                    daKABTL.UpdateCommand = BUILDER.GetUpdateCommand(True)
                    daKABTL.DeleteCommand = BUILDER.GetDeleteCommand(True)
                Catch EX As Exception
                    Dim st As New StackTrace
                    Dim fm As New Fehlermeldung(st, EX, False, "")
                    Exit Sub
                Finally

                End Try

                If daKABTL.Fill(dtKABTL) = 0 Then
                    Dim DR As DataRow
                    DR = dtKABTL.NewRow
                    DR.Item("FIRMA") = PR_FIRMA
                    DR.Item("PROJEKT") = PROJEKT_NR
                    DR.Item("OZ") = OZANZ.ActiveRow.Cells("OZ").Value
                    DR.Item("NR") = _tlnr
                    DR.Item("ART") = ""
                    DR.Item("STAMM") = ""
                    ' A newly created sub-item row is labelled Kurzkalkulation. Existing rows keep
                    ' their label and only receive new STD and KOS values.
                    DR.Item("BEZ") = "Kurzkalkulation"
                    DR.Item("ME") = ""
                    DR.Item("VAR") = ""
                    DR.Item("BA") = 0
                    DR.Item("BAS") = ""
                    DR.Item("AV") = ""
                    DR.Item("RAF") = ""
                    DR.Item("RAL") = ""
                    DR.Item("FAK") = 1
                    DR.Item("LEI") = 1
                    ' Cost holds the computed unit price and hours hold the KA01 value, matching
                    ' what the else branch writes into an existing row.
                    DR.Item("KOS") = ep_ka
                    DR.Item("STD") = _ek_te
                    DR.Item("FOR_01") = ""
                    DR.Item("FOR_02") = ""
                    DR.Item("FOR_03") = ""
                    DR.Item("FOR_04") = ""
                    DR.Item("FOR_05") = ""
                    DR.Item("FOR_06") = ""
                    DR.Item("FOR_07") = ""
                    DR.Item("FOR_08") = ""
                    DR.Item("FOR_09") = ""
                    DR.Item("FOR_10") = ""
                    DR.Item("FOR_11") = ""
                    DR.Item("FOR_12") = ""
                    DR.Item("FOR_13") = ""
                    DR.Item("FOR_14") = ""
                    DR.Item("FOR_15") = ""
                    DR.Item("FOR_16") = ""
                    DR.Item("FOR_17") = ""
                    DR.Item("FOR_18") = ""
                    DR.Item("FOR_19") = ""
                    DR.Item("FOR_20") = ""

                    dtKABTL.Rows.Add(DR)
                Else
                    dtKABTL.Rows(0).Item("STD") = _ek_te
                    dtKABTL.Rows(0).Item("KOS") = ep_ka
                End If
                daKABTL.Update(dtKABTL)
            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

        End Using

        ' Loads the position row itself. Here Fill runs before the builder, and the code reads
        ' Rows(0) without a check, so an empty result throws and ends the method through the catch
        ' below.
        Using cmdMerk As New Odbc.OdbcCommand
            Try
                cmdMerk.Parameters.Clear()
                cmdMerk.Connection = cnnPGMKAIBS
                cmdMerk.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdMerk.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdMerk.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdMerk.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZ.ActiveRow.Cells("OZ").Value
                cmdMerk.CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmdMerk

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                Try
                    Dim BUILDER As New Odbc.OdbcCommandBuilder(daKABPOS)
                    daKABPOS.InsertCommand = BUILDER.GetInsertCommand(True)
                    daKABPOS.UpdateCommand = BUILDER.GetUpdateCommand(True)
                    daKABPOS.DeleteCommand = BUILDER.GetDeleteCommand(True)
                Catch EX As Exception
                    Dim st As New StackTrace
                    Dim fm As New Fehlermeldung(st, EX, False, "")
                    Exit Sub
                Finally

                End Try


                ' The previous unit price is read before EP_KAL is overwritten with ep_ka.
                Dim EP_ALT = GL.GLModule.iBSDec(dtKABPOS.Rows(0).Item("EP_KAL"))
                dtKABPOS.Rows(0).Item("EP_KAL") = ep_ka
                dtKABPOS.Rows(0).Item("STD_VOR") = _ek_te

                ' PART.Value is set to the trimmed POSART before the NEP cell of PART's active row
                ' is read, so the flag is checked after the position type has been assigned.
                PART.Value = GL.GLModule.iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim
                ' With NEP equal to T, the total GP_KAL is stored as 0 and the GP__ grid cell is
                ' left as it is.
                If PART.ActiveRow.Cells("NEP").Value = "T" Then
                    dtKABPOS.Rows(0).Item("GP_KAL") = 0
                Else
                    ' Otherwise the total is the new unit price times LV_MENGE, rounded to two
                    ' places away from zero. Example: 110.01 times 12.5 gives 1375.125, which is
                    ' stored as 1375.13.
                    Dim LV_MENGE As Decimal = GL.GLModule.iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE"))
                    Dim GP_ALT = Math.Round(EP_ALT * LV_MENGE, 2, MidpointRounding.AwayFromZero)
                    Dim GP_NEU = Math.Round(ep_ka * LV_MENGE, 2, MidpointRounding.AwayFromZero)
                    OZANZ.ActiveRow.Cells("GP__").Value = GP_NEU.ToString("###,###,###,##0.00")
                    dtKABPOS.Rows(0).Item("GP_KAL") = GP_NEU
                End If

                ' Writes EP_KAL, STD_VOR and GP_KAL back through the generated update command.
                daKABPOS.Update(dtKABPOS)

            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

        End Using

        ' This is reached only when no step above left the method. A failure to set TANZ is
        ' ignored.
        Try
            OZANZ.ActiveRow.Cells("TANZ").Value = "1"
        Catch ex As Exception

        End Try

    End Sub
End Class
