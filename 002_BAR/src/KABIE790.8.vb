' Imports a single record, given as the string _x, into either the KASMAT table (materials) or the
' KASLON table (labour rates) through the form's shared ODBC connection, DataTables and data
' adapters. Each routine reads the key and field values with GetItemID and moves the firm number
' from FIRMA_Q to FIRMA_Z when they match. When CB_DEL is checked, it first deletes any existing
' row with the same key, then adds a new row and writes it with the adapter's Update. Each outcome
' increments the matching _OK or _NO counter, and failed writes also add a message row to dtPROTO
' through the shared drPROTO field.
Option Strict Off

Imports System.Data.Odbc

Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' The key is FIRMA, KATALOG and NUMMER, and here the firm is read under the qualified item
    ''' name "IBS_KASMAT:FIRMA". The same three values drive both the optional delete and the new
    ''' row.
    ''' </summary>
    Private Sub L_IMPORT_KASMAT(ByVal _x As String)
        Try
            Dim iFIRMA As Integer = iBSInt(GetItemID(_x, "IBS_KASMAT:FIRMA"))
            Dim sKATALOG As String = iBSStr(GetItemID(_x, "KATALOG")).Trim
            Dim sNUMMER As String = iBSStr(GetItemID(_x, "NUMMER")).Trim
            ' Remaps the firm. For example, with FIRMA_Q = 1 and FIRMA_Z = 5, a record for firm 1
            ' is deleted and stored as firm 5, while a record for firm 3 stays firm 3.
            If iBSInt(FIRMA_Q.Value) = iFIRMA Then iFIRMA = iBSInt(FIRMA_Z.Value)
            ' The delete runs before the insert, so a checked box replaces an existing row with
            ' the imported one. If the box is unchecked, any existing row is left as it is, and a
            ' failed insert is reported by the protocol step at the end.
            If CB_DEL.Checked Then
                Dim cmd As New OdbcCommand
                Try
                    cmd.Connection = cnnPGMKAIBS
                    cmd.Parameters.Clear()
                    ' ODBC uses positional "?" placeholders, so the three parameters must be added
                    ' in the same order as they appear in the WHERE clause.
                    cmd.CommandText = "DELETE FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                    cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = iFIRMA
                    cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = sKATALOG
                    cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = sNUMMER
                    cmd.CommandType = CommandType.Text
                    ' Any error from the delete is swallowed, and the method goes on to insert the
                    ' row anyway.
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    cmd.Dispose()
                End Try
            End If

            ' The row takes the dtKASMAT schema, and each column is filled by name from the item
            ' of the same name.
            Dim drKASMAT As DataRow = dtKASMAT.NewRow
            drKASMAT("FIRMA") = iFIRMA
            drKASMAT("KATALOG") = sKATALOG
            drKASMAT("NUMMER") = sNUMMER
            drKASMAT("ANGELEGT") = iBSStr(GetItemID(_x, "ANGELEGT")).Trim
            drKASMAT("ART_GRP") = iBSStr(GetItemID(_x, "ART_GRP")).Trim
            drKASMAT("ARTNR") = iBSStr(GetItemID(_x, "ARTNR")).Trim
            drKASMAT("ARTNR_ALTERN") = iBSStr(GetItemID(_x, "ARTNR_ALTERN")).Trim
            drKASMAT("ART_RP") = iBSStr(GetItemID(_x, "ART_RP")).Trim
            drKASMAT("BEZ") = iBSStr(GetItemID(_x, "BEZ")).Trim
            Try
                ' The five date fields all follow this pattern. If the first 10 characters equal
                ' "01.01.0001", the column is not assigned at all. If iBSDate throws, the column
                ' is set to DBNull. If the text is shorter than 10 characters, Substring throws
                ' and the outer Catch also leaves the column unassigned.
                If GetItemID(_x, "DATUM_ERF").Substring(0, 10) = "01.01.0001" Then
                Else
                    Try
                        drKASMAT("DATUM_ERF") = iBSDate(GetItemID(_x, "DATUM_ERF"))
                    Catch ex As Exception
                        drKASMAT("DATUM_ERF") = DBNull.Value
                    End Try

                End If
            Catch ex As Exception
            End Try
            drKASMAT("ELKO") = iBSInt(GetItemID(_x, "ELKO"))
            drKASMAT("EP_NACHWEIS") = iBSStr(GetItemID(_x, "EP_NACHWEIS")).Trim
            drKASMAT("FUER_EKF") = iBSStr(GetItemID(_x, "FUER_EKF")).Trim
            drKASMAT("FUER_GERMAT") = iBSStr(GetItemID(_x, "FUER_GERMAT")).Trim
            drKASMAT("FUER_KALK") = iBSStr(GetItemID(_x, "FUER_KALK")).Trim
            drKASMAT("FUER_EKF") = iBSStr(GetItemID(_x, "FUER_EKF")).Trim
            drKASMAT("GEWICHT") = iBSDec(GetItemID(_x, "GEWICHT"))
            drKASMAT("GPREIS") = iBSDec(GetItemID(_x, "GPREIS"))
            Try
                If GetItemID(_x, "GPREIS_AB").Substring(0, 10) = "01.01.0001" Then
                Else
                    Try
                        drKASMAT("GPREIS_AB") = iBSDate(GetItemID(_x, "GPREIS_AB"))
                    Catch ex As Exception
                        drKASMAT("GPREIS_AB") = DBNull.Value
                    End Try

                End If
            Catch ex As Exception
            End Try
            drKASMAT("GPREIS_EINHEIT") = iBSInt(GetItemID(_x, "GPREIS_EINHEIT"))
            drKASMAT("GRENZMENGE") = iBSInt(GetItemID(_x, "GRENZMENGE"))
            drKASMAT("KA") = iBSStr(GetItemID(_x, "KA")).Trim
            drKASMAT("KATALOG_EKF") = iBSStr(GetItemID(_x, "KATALOG_EKF")).Trim
            drKASMAT("KBEZ") = iBSStr(GetItemID(_x, "KBEZ")).Trim
            drKASMAT("KBEZ3") = iBSStr(GetItemID(_x, "KBEZ3")).Trim
            drKASMAT("KOMMENTAR") = iBSStr(GetItemID(_x, "KOMMENTAR")).Trim
            drKASMAT("KOST") = iBSInt(GetItemID(_x, "KOST"))
            drKASMAT("KPREIS") = iBSDec(GetItemID(_x, "KPREIS"))
            drKASMAT("KPREIS_ALT") = iBSDec(GetItemID(_x, "KPREIS_ALT"))
            Try
                If GetItemID(_x, "KPREIS_VOM").Substring(0, 10) = "01.01.0001" Then
                Else
                    Try
                        drKASMAT("KPREIS_VOM") = iBSDate(GetItemID(_x, "KPREIS_VOM"))
                    Catch ex As Exception
                        drKASMAT("KPREIS_VOM") = DBNull.Value
                    End Try

                End If
            Catch ex As Exception
            End Try
            drKASMAT("KZ_MENGE") = iBSStr(GetItemID(_x, "KZ_MENGE")).Trim
            drKASMAT("LIE_FAK") = iBSDec(GetItemID(_x, "LIE_FAK"))
            drKASMAT("LIE_ME") = iBSStr(GetItemID(_x, "LIE_ME")).Trim
            drKASMAT("LO_BEZ") = iBSStr(GetItemID(_x, "LO_BEZ")).Trim
            drKASMAT("LOESCH_KZ") = iBSStr(GetItemID(_x, "LOESCH_KZ")).Trim
            drKASMAT("LO_GRU") = iBSStr(GetItemID(_x, "LO_GRU")).Trim
            drKASMAT("LO_KA") = iBSStr(GetItemID(_x, "LO_KA")).Trim
            drKASMAT("LO_KAT") = iBSStr(GetItemID(_x, "LO_KAT")).Trim
            drKASMAT("LO_STD") = iBSDec(GetItemID(_x, "LO_STD"))
            drKASMAT("MC") = iBSStr(GetItemID(_x, "MC")).Trim
            drKASMAT("ME") = iBSStr(GetItemID(_x, "ME")).Trim
            drKASMAT("MEI") = iBSInt(GetItemID(_x, "MEI"))
            drKASMAT("MENGE_BUCHEN") = iBSStr(GetItemID(_x, "MENGE_BUCHEN")).Trim
            drKASMAT("NR_TEXART") = iBSStr(GetItemID(_x, "NR_TEXART")).Trim
            drKASMAT("PREIS_EINHEIT_RP") = iBSInt(GetItemID(_x, "PREIS_EINHEIT_RP"))
            drKASMAT("PREIS_RP") = iBSDec(GetItemID(_x, "PREIS_RP"))
            Try
                If GetItemID(_x, "PREIS_RP_AB").Substring(0, 10) = "01.01.0001" Then
                Else
                    Try
                        drKASMAT("PREIS_RP_AB") = iBSDate(GetItemID(_x, "PREIS_RP_AB"))
                    Catch ex As Exception
                        drKASMAT("PREIS_RP_AB") = DBNull.Value
                    End Try

                End If
            Catch ex As Exception
            End Try
            drKASMAT("PREIS_RP_ALT") = iBSDec(GetItemID(_x, "PREIS_RP_ALT"))
            drKASMAT("RAB_DM") = iBSDec(GetItemID(_x, "RAB_DM"))
            drKASMAT("RAB_PRO") = iBSDec(GetItemID(_x, "RAB_PRO"))
            drKASMAT("SACH_KTO") = iBSInt(GetItemID(_x, "SACH_KTO"))
            drKASMAT("SAKO") = iBSInt(GetItemID(_x, "SAKO"))
            drKASMAT("TEXT") = iBSStr(GetItemID(_x, "TEXT")).Trim
            drKASMAT("USER_ERF") = iBSStr(GetItemID(_x, "USER_ERF")).Trim
            drKASMAT("UST") = iBSInt(GetItemID(_x, "UST"))
            drKASMAT("U_VERSION") = iBSStr(GetItemID(_x, "U_VERSION")).Trim
            drKASMAT("VPREIS") = iBSDec(GetItemID(_x, "VPREIS"))
            Try
                If GetItemID(_x, "VPREIS_VOM").Substring(0, 10) = "01.01.0001" Then
                Else
                    Try
                        drKASMAT("VPREIS_VOM") = iBSDate(GetItemID(_x, "VPREIS_VOM"))
                    Catch ex As Exception
                        drKASMAT("VPREIS_VOM") = DBNull.Value
                    End Try

                End If
            Catch ex As Exception
            End Try
            drKASMAT("WG") = iBSStr(GetItemID(_x, "WG")).Trim
            ' Adding the row gives it the Added state, so the following Update issues an insert
            ' for it.
            dtKASMAT.Rows.Add(drKASMAT)

            Try
                ' Update writes every pending change in dtKASMAT, not only this row. KASMAT_OK is
                ' counted only when that call succeeds.
                daKASMAT.Update(dtKASMAT)
                KASMAT_OK += 1
            Catch ex As Exception
                ' Removing the failed row keeps it out of later Update calls on the same table, so
                ' one bad record is not retried with each following import. The protocol text
                ' names the material number.
                dtKASMAT.Rows.Remove(drKASMAT)
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Das Material mit der Nummer '" & sNUMMER & "' wurde nicht überschrieben!"
                dtPROTO.Rows.Add(drPROTO)
                KASMAT_NO += 1
            End Try
        Catch ex As Exception
            ' Any other error creates a Fehlermeldung from the current stack trace and the
            ' exception, then leaves the method without changing either counter.
            Dim st As New Diagnostics.StackTrace
            Dim code As String = ""
            Dim newEx As New Fehlermeldung(st, ex, False, code)
            Exit Sub
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as L_IMPORT_KASMAT, but for KASLON and its smaller set of columns. The firm is
    ''' read under "IBS_KASLON:FIRMA".
    ''' </summary>
    Private Sub L_IMPORT_KASLON(ByVal _x As String)
        Try
            Dim iFIRMA As Integer = iBSInt(GetItemID(_x, "IBS_KASLON:FIRMA"))
            Dim sKATALOG As String = iBSStr(GetItemID(_x, "KATALOG")).Trim
            Dim sNUMMER As String = iBSStr(GetItemID(_x, "NUMMER")).Trim

            ' This uses the same FIRMA_Q to FIRMA_Z remapping, so labour rates and materials from
            ' one source firm end up under the same target firm.
            If iBSInt(FIRMA_Q.Value) = iFIRMA Then iFIRMA = iBSInt(FIRMA_Z.Value)
            If CB_DEL.Checked Then
                Dim cmd As New OdbcCommand
                Try
                    cmd.Connection = cnnPGMKAIBS
                    cmd.Parameters.Clear()
                    ' The three parameters are positional and must follow the order of the "?"
                    ' placeholders. Delete errors are ignored below, just as in the material
                    ' import.
                    cmd.CommandText = "DELETE FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                    cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = iFIRMA
                    cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = sKATALOG
                    cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = sNUMMER
                    cmd.CommandType = CommandType.Text
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    cmd.Dispose()
                End Try
            End If

            ' KASLON has no date fields, so there is no "01.01.0001" handling here. STD is read
            ' with iBSDec, and the other non-key columns are text.
            Dim drKASLON As DataRow = dtKASLON.NewRow
            drKASLON("FIRMA") = iFIRMA
            drKASLON("KATALOG") = sKATALOG
            drKASLON("NUMMER") = sNUMMER
            drKASLON("BEZ") = iBSStr(GetItemID(_x, "BEZ")).Trim
            drKASLON("GRUPPE") = iBSStr(GetItemID(_x, "GRUPPE")).Trim
            drKASLON("KA") = iBSStr(GetItemID(_x, "KA")).Trim
            drKASLON("ME") = iBSStr(GetItemID(_x, "ME")).Trim
            drKASLON("STD") = iBSDec(GetItemID(_x, "STD"))
            drKASLON("U_VERSION") = iBSStr(GetItemID(_x, "U_VERSION")).Trim
            dtKASLON.Rows.Add(drKASLON)

            Try
                ' Update writes every pending change in dtKASLON. Only a successful write counts
                ' toward KASLON_OK.
                daKASLON.Update(dtKASLON)
                KASLON_OK += 1
            Catch ex As Exception
                ' The failed row is taken out of dtKASLON so a later Update does not send it
                ' again. The protocol entry names the labour rate number, and KASLON_NO records
                ' the failure.
                dtKASLON.Rows.Remove(drKASLON)
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Der Lohnansatz mit der Nummer '" & sNUMMER & "' wurde nicht überschrieben!"
                dtPROTO.Rows.Add(drPROTO)
                KASLON_NO += 1
            End Try
        Catch ex As Exception
            ' Errors outside the update step are passed to Fehlermeldung, and the method ends
            ' without changing any counter.
            Dim st As New Diagnostics.StackTrace
            Dim code As String = ""
            Dim newEx As New Fehlermeldung(st, ex, False, code)
            Exit Sub
        Finally
        End Try
    End Sub


End Class
