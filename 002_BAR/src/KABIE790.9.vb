' Imports one record per call into the KASGER, KASKOA, KASKOE or KASPOA table. Each method reads
' its fields from the string _x through GetItemID and the iBS conversion helpers. All four follow
' the same path: remap the company number from FIRMA_Q to FIRMA_Z, delete the existing row with
' the same key when CB_DEL is checked, fill a new row of the matching DataTable and send it
' through that table's DataAdapter. A successful send increments the table's _OK counter; a failed
' one removes the row again, appends a message to dtPROTO and increments the _NO counter. The
' tables, adapters, the connection cnnPGMKAIBS, dtPROTO and the counters are shared form state
' that must exist before any of these methods is called.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.WordWriter
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Ionic.Zip
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABIE790

    Inherits iBSForm

#Region "Deklarationen"

#End Region

#Region "Import"

    ''' <summary>
    ''' Imports a single KASGER record described by _x, keyed by FIRMA, KATALOG and NUMMER. FIRMA is
    ''' read under the prefixed key IBS_KASGER:FIRMA, while every other field uses its bare column
    ''' name.
    ''' </summary>
    Private Sub L_IMPORT_KASGER(ByVal _x As String)
        Dim FIRMA As Integer
        Dim KATALOG As String
        Dim NUMMER As String
        Dim drKASGER As DataRow

        Try

            ' FIRMA is remapped before it is used for both the delete and the insert. With FIRMA_Q
            ' = 1 and FIRMA_Z = 5, a record from company 1 is deleted and written under 5, while a
            ' record from company 2 keeps 2.
            FIRMA = iBSInt(GetItemID(_x, "IBS_KASGER:FIRMA"))
            KATALOG = iBSStr(GetItemID(_x, "KATALOG")).Trim
            NUMMER = iBSStr(GetItemID(_x, "NUMMER")).Trim

            'Wenn der Datensatz dem Standard-Datensatz zugewiesen war, dann auch alle anderen dem Standarddatensatz zuweisen
            If iBSInt(FIRMA_Q.Value) = FIRMA Then FIRMA = iBSInt(FIRMA_Z.Value)

            ' With CB_DEL checked, the row with the same already remapped key is removed first so
            ' the insert below can replace it. Unchecked, the insert is attempted as is, and the
            ' outcome of the Update below decides whether it is counted as OK or NO.
            If CB_DEL.Checked = True Then

                Using myCMD As New Odbc.OdbcCommand
                    Try
                        myCMD.Connection = cnnPGMKAIBS

                        myCMD.Parameters.Clear()
                        ' ODBC binds ? placeholders by position, not by name, so the Add calls
                        ' must stay in the order FIRMA, KATALOG, NUMMER to match the WHERE clause.
                        myCMD.CommandText = "DELETE FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                        myCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FIRMA
                        myCMD.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = KATALOG
                        myCMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NUMMER
                        myCMD.CommandType = System.Data.CommandType.Text

                        ' Runs directly on cnnPGMKAIBS, outside the DataAdapter. Any error here,
                        ' including one from a closed connection, is swallowed and the insert
                        ' still follows.
                        myCMD.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using

            End If

            'Neue Daten einfügen
            drKASGER = dtKASGER.NewRow

            ' NewRow gives a detached row with the table's schema, and it only joins the table at
            ' Rows.Add. An exception while filling the columns therefore leaves dtKASGER
            ' untouched.
            drKASGER("FIRMA") = FIRMA
            drKASGER("KATALOG") = KATALOG
            drKASGER("NUMMER") = NUMMER

            Try
                ' A value whose first ten characters are 01.01.0001 is treated as no date, and
                ' ADATUM is left unassigned. A value shorter than ten characters makes Substring
                ' throw; this Try swallows that, with the same result.
                If GetItemID(_x, "ADATUM").Substring(0, 10) = "01.01.0001" Then
                Else
                    Try
                        ' If iBSDate throws, DBNull is stored instead of abandoning the whole
                        ' record.
                        drKASGER("ADATUM") = iBSDate(GetItemID(_x, "ADATUM"))
                    Catch ex As Exception
                        drKASGER("ADATUM") = DBNull.Value
                    End Try
                End If
            Catch ex As Exception
            End Try

            ' Numeric columns go through iBSDec or iBSInt, and text columns through iBSStr plus
            ' Trim. An exception from any of these, or from a column name the table lacks, jumps
            ' to the outer Catch. The record is then skipped without a protocol line or counter
            ' change, after the delete above has already run.
            drKASGER("AFA") = iBSDec(GetItemID(_x, "AFA"))
            drKASGER("AJAHR") = iBSInt(GetItemID(_x, "AJAHR"))
            drKASGER("ANSCHAFFUNG") = iBSDec(GetItemID(_x, "ANSCHAFFUNG"))
            drKASGER("BEZ") = iBSStr(GetItemID(_x, "BEZ")).Trim
            drKASGER("BGL") = iBSStr(GetItemID(_x, "BGL")).Trim
            drKASGER("DIM") = iBSStr(GetItemID(_x, "DIM")).Trim
            drKASGER("FAKTOR_AFA") = iBSDec(GetItemID(_x, "FAKTOR_AFA"))
            drKASGER("FAKTOR_GER") = iBSDec(GetItemID(_x, "FAKTOR_GER"))
            drKASGER("FAKTOR_REIFEN") = iBSDec(GetItemID(_x, "FAKTOR_REIFEN"))
            drKASGER("FAKTOR_REP") = iBSDec(GetItemID(_x, "FAKTOR_REP"))
            drKASGER("FAKTOR_STEUER") = iBSDec(GetItemID(_x, "FAKTOR_STEUER"))
            drKASGER("FAKTOR_VERSI") = iBSDec(GetItemID(_x, "FAKTOR_VERSI"))
            drKASGER("FAKTOR_ZINS") = iBSDec(GetItemID(_x, "FAKTOR_ZINS"))
            drKASGER("GER_KO_KOA") = iBSStr(GetItemID(_x, "GER_KO_KOA")).Trim
            drKASGER("GER_KOST") = iBSDec(GetItemID(_x, "GER_KOST"))
            drKASGER("GEWICHT") = iBSDec(GetItemID(_x, "GEWICHT"))
            drKASGER("GRUPPE") = iBSStr(GetItemID(_x, "GRUPPE")).Trim
            drKASGER("KA") = iBSStr(GetItemID(_x, "KA")).Trim
            drKASGER("KA_AFA") = iBSStr(GetItemID(_x, "KA_AFA")).Trim
            drKASGER("KA_REIFEN") = iBSStr(GetItemID(_x, "KA_REIFEN")).Trim
            drKASGER("KA_REP") = iBSStr(GetItemID(_x, "KA_REP")).Trim
            drKASGER("KA_STEUER") = iBSStr(GetItemID(_x, "KA_STEUER")).Trim
            drKASGER("KA_VERSI") = iBSStr(GetItemID(_x, "KA_VERSI")).Trim
            drKASGER("KA_ZINS") = iBSStr(GetItemID(_x, "KA_ZINS")).Trim
            drKASGER("KOSTEN_L") = iBSDec(GetItemID(_x, "KOSTEN_L"))
            drKASGER("KOSTEN_V") = iBSDec(GetItemID(_x, "KOSTEN_V"))
            drKASGER("LO_BEZ") = iBSStr(GetItemID(_x, "LO_BEZ")).Trim
            drKASGER("LO_GRU") = iBSStr(GetItemID(_x, "LO_GRU")).Trim
            drKASGER("LO_KA") = iBSStr(GetItemID(_x, "LO_KA")).Trim
            drKASGER("LO_KAT") = iBSStr(GetItemID(_x, "LO_KAT")).Trim
            drKASGER("LO_STD") = iBSDec(GetItemID(_x, "LO_STD"))
            drKASGER("LSTG") = iBSInt(GetItemID(_x, "LSTG"))
            drKASGER("MA") = iBSDec(GetItemID(_x, "MA"))
            drKASGER("MA_GRU") = iBSStr(GetItemID(_x, "MA_GRU")).Trim
            drKASGER("MA_KA") = iBSStr(GetItemID(_x, "MA_KA")).Trim
            drKASGER("MA_KAT") = iBSStr(GetItemID(_x, "MA_KAT")).Trim
            drKASGER("ME") = iBSStr(GetItemID(_x, "ME")).Trim
            drKASGER("REIFEN") = iBSDec(GetItemID(_x, "REIFEN"))
            drKASGER("REP") = iBSDec(GetItemID(_x, "REP"))
            drKASGER("SAKO") = iBSInt(GetItemID(_x, "SAKO"))
            drKASGER("SCHMIFA") = iBSDec(GetItemID(_x, "SCHMIFA"))
            drKASGER("STD_MON") = iBSInt(GetItemID(_x, "STD_MON"))
            drKASGER("STD_REIFEN") = iBSInt(GetItemID(_x, "STD_REIFEN"))
            drKASGER("STEUER") = iBSDec(GetItemID(_x, "STEUER"))
            drKASGER("U_VERSION") = iBSStr(GetItemID(_x, "U_VERSION")).Trim
            drKASGER("VERBRAUCH") = iBSDec(GetItemID(_x, "VERBRAUCH"))
            drKASGER("VERSI") = iBSDec(GetItemID(_x, "VERSI"))
            drKASGER("ZINS") = iBSDec(GetItemID(_x, "ZINS"))

            ' Adding marks the row as Added, which is what daKASGER.Update turns into an insert.
            dtKASGER.Rows.Add(drKASGER)

            Try
                ' Update sends every pending change in dtKASGER, not just this row. On success the
                ' row is accepted and stays in the table unchanged, so later calls insert only
                ' their own new row.
                daKASGER.Update(dtKASGER)
                KASGER_OK += 1
            Catch ex As Exception
                ' Removing the failed row is needed because it would otherwise stay Added. Each
                ' later Update on the same table would then retry it, fail on it first and block
                ' every following record.
                dtKASGER.Rows.Remove(drKASGER)
                drPROTO = dtPROTO.NewRow
                ' The protocol line names the record only by NUMMER, so failures for the same
                ' number under different catalogues or companies read alike.
                drPROTO("TEXT") = "Das Gerät mit der Nummer '" & NUMMER & "' wurde nicht überschrieben!"
                dtPROTO.Rows.Add(drPROTO)

                KASGER_NO += 1
            End Try

        Catch e As Exception
            ' Errors outside the Update path are passed to Fehlermeldung with the current stack
            ' trace. Exit Sub ends only this record, and the method returns normally, so the
            ' caller can continue with the next one.
            Dim st As New StackTrace()
            Dim tmp As New Fehlermeldung(st, e, False, "")
            Exit Sub
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same flow as L_IMPORT_KASGER for a KASKOA record, keyed by FIRMA and NUMMER only, with
    ''' AEN_DAT handled by the same date rule.
    ''' </summary>
    Private Sub L_IMPORT_KASKOA(ByVal _x As String)

        Dim FIRMA As Integer
        Dim NUMMER As String
        Dim drKASKOA As DataRow
        Try

            FIRMA = iBSInt(GetItemID(_x, "IBS_KASKOA:FIRMA"))
            NUMMER = iBSStr(GetItemID(_x, "NUMMER")).Trim

            'Wenn der Datensatz dem Standard-Datensatz zugewiesen war, dann auch alle anderen dem Standarddatensatz zuweisen
            If iBSInt(FIRMA_Q.Value) = FIRMA Then FIRMA = iBSInt(FIRMA_Z.Value)

            If CB_DEL.Checked = True Then

                Using myCMD As New Odbc.OdbcCommand
                    Try
                        myCMD.Connection = cnnPGMKAIBS

                        myCMD.Parameters.Clear()
                        ' With two placeholders, the parameters must be added in the order FIRMA
                        ' then NUMMER.
                        myCMD.CommandText = "DELETE FROM KASKOA WHERE FIRMA = ? AND NUMMER = ?"
                        myCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FIRMA
                        myCMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NUMMER
                        myCMD.CommandType = System.Data.CommandType.Text

                        myCMD.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using

            End If

            'Neue Daten einfügen
            drKASKOA = dtKASKOA.NewRow

            drKASKOA("FIRMA") = FIRMA
            drKASKOA("NUMMER") = NUMMER

            Try
                ' Same rule as ADATUM: 01.01.0001 or a value under ten characters leaves AEN_DAT
                ' unassigned, and a throwing conversion stores DBNull.
                If GetItemID(_x, "AEN_DAT").Substring(0, 10) = "01.01.0001" Then
                Else
                    Try
                        drKASKOA("AEN_DAT") = iBSDate(GetItemID(_x, "AEN_DAT"))
                    Catch ex As Exception
                        drKASKOA("AEN_DAT") = DBNull.Value
                    End Try
                End If
            Catch ex As Exception
            End Try

            drKASKOA("AEN_USER") = iBSStr(GetItemID(_x, "AEN_USER")).Trim
            drKASKOA("AEN_WAS") = iBSStr(GetItemID(_x, "AEN_WAS")).Trim
            drKASKOA("AGK") = iBSDec(GetItemID(_x, "AGK"))
            drKASKOA("ART") = iBSStr(GetItemID(_x, "ART")).Trim
            drKASKOA("AUF_FAK") = iBSDec(GetItemID(_x, "AUF_FAK"))
            drKASKOA("BAS") = iBSStr(GetItemID(_x, "BAS")).Trim
            drKASKOA("BEBU_SACH") = iBSInt(GetItemID(_x, "BEBU_SACH"))
            drKASKOA("BEBU_ZEILE") = iBSInt(GetItemID(_x, "BEBU_ZEILE"))
            drKASKOA("BEZ") = iBSStr(GetItemID(_x, "BEZ")).Trim
            drKASKOA("BFAK") = iBSDec(GetItemID(_x, "BFAK"))
            drKASKOA("BFAK_K") = iBSDec(GetItemID(_x, "BFAK_K"))
            drKASKOA("BGK") = iBSDec(GetItemID(_x, "BGK"))
            drKASKOA("EPAUF") = iBSStr(GetItemID(_x, "EPAUF")).Trim
            drKASKOA("FELD") = iBSInt(GetItemID(_x, "FELD"))
            drKASKOA("FELD_BEZ") = iBSStr(GetItemID(_x, "FELD_BEZ")).Trim
            drKASKOA("KAART") = iBSStr(GetItemID(_x, "KAART")).Trim
            drKASKOA("KA_SUM") = iBSStr(GetItemID(_x, "KA_SUM")).Trim
            drKASKOA("KBEZ") = iBSStr(GetItemID(_x, "KBEZ")).Trim
            drKASKOA("KFAK") = iBSDec(GetItemID(_x, "KFAK"))
            drKASKOA("KOM") = iBSStr(GetItemID(_x, "KOM")).Trim
            drKASKOA("ME") = iBSStr(GetItemID(_x, "ME")).Trim
            drKASKOA("MIT_FAK") = iBSStr(GetItemID(_x, "MIT_FAK")).Trim
            drKASKOA("MIT_LEI") = iBSStr(GetItemID(_x, "MIT_LEI")).Trim
            drKASKOA("ML") = iBSDec(GetItemID(_x, "ML"))
            drKASKOA("P01") = iBSStr(GetItemID(_x, "P01")).Trim
            drKASKOA("P02") = iBSStr(GetItemID(_x, "P02")).Trim
            drKASKOA("P03") = iBSStr(GetItemID(_x, "P03")).Trim
            drKASKOA("P04") = iBSStr(GetItemID(_x, "P04")).Trim
            drKASKOA("P05") = iBSStr(GetItemID(_x, "P05")).Trim
            drKASKOA("UMLAGE") = iBSInt(GetItemID(_x, "UMLAGE"))
            drKASKOA("U_VERSION") = iBSStr(GetItemID(_x, "U_VERSION")).Trim
            drKASKOA("WUG") = iBSDec(GetItemID(_x, "WUG"))
            drKASKOA("ZFAK") = iBSDec(GetItemID(_x, "ZFAK"))

            dtKASKOA.Rows.Add(drKASKOA)

            Try
                ' Failure handling mirrors KASGER. The row is removed so the next Update does not
                ' retry it, a line goes to dtPROTO and KASKOA_NO is counted.
                daKASKOA.Update(dtKASKOA)
                KASKOA_OK += 1
            Catch ex As Exception
                dtKASKOA.Rows.Remove(drKASKOA)
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Die Kostenart mit der Nummer '" & NUMMER & "' wurde nicht überschrieben!"
                dtPROTO.Rows.Add(drPROTO)

                KASKOA_NO += 1
            End Try

        Catch e As Exception
            Dim st As New StackTrace()
            Dim tmp As New Fehlermeldung(st, e, False, "")
            Exit Sub
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Imports a KASKOE record keyed by FIRMA and NUMMER. Unlike the other methods it has no date
    ''' column, so its six non-key columns are plain conversions.
    ''' </summary>
    Private Sub L_IMPORT_KASKOE(ByVal _x As String)

        Dim FIRMA As Integer
        Dim NUMMER As String
        Dim drKASKOE As DataRow
        Try

            FIRMA = iBSInt(GetItemID(_x, "IBS_KASKOE:FIRMA"))
            NUMMER = iBSStr(GetItemID(_x, "NUMMER")).Trim

            'Wenn der Datensatz dem Standard-Datensatz zugewiesen war, dann auch alle anderen dem Standarddatensatz zuweisen
            If iBSInt(FIRMA_Q.Value) = FIRMA Then FIRMA = iBSInt(FIRMA_Z.Value)

            If CB_DEL.Checked = True Then

                Using myCMD As New Odbc.OdbcCommand
                    Try
                        myCMD.Connection = cnnPGMKAIBS

                        myCMD.Parameters.Clear()
                        ' A failure of this delete is ignored, as in the other methods, and the
                        ' insert below is still attempted.
                        myCMD.CommandText = "DELETE FROM KASKOE WHERE FIRMA = ? AND NUMMER = ?"
                        myCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FIRMA
                        myCMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NUMMER
                        myCMD.CommandType = System.Data.CommandType.Text

                        myCMD.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using

            End If

            'Neue Daten einfügen
            drKASKOE = dtKASKOE.NewRow

            drKASKOE("FIRMA") = FIRMA
            drKASKOE("NUMMER") = NUMMER

            drKASKOE("BEBU_AGK") = iBSInt(GetItemID(_x, "BEBU_AGK"))
            drKASKOE("BEBU_BGK") = iBSInt(GetItemID(_x, "BEBU_BGK"))
            drKASKOE("BEBU_WUG") = iBSInt(GetItemID(_x, "BEBU_WUG"))
            drKASKOE("BEBU_ZUF") = iBSInt(GetItemID(_x, "BEBU_ZUF"))
            drKASKOE("KOMMENTAR") = iBSStr(GetItemID(_x, "KOMMENTAR")).Trim
            drKASKOE("U_VERSION") = iBSStr(GetItemID(_x, "U_VERSION")).Trim

            dtKASKOE.Rows.Add(drKASKOE)

            Try
                daKASKOE.Update(dtKASKOE)
                KASKOE_OK += 1
            Catch ex As Exception
                ' The failed row leaves dtKASKOE so that later calls on daKASKOE do not resend it.
                dtKASKOE.Rows.Remove(drKASKOE)
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Die Kostenart [E] mit der Nummer " & "'" & NUMMER & "' wurde nicht überschrieben!"
                dtPROTO.Rows.Add(drPROTO)

                KASKOE_NO += 1
            End Try

        Catch e As Exception
            Dim st As New StackTrace()
            Dim tmp As New Fehlermeldung(st, e, False, "")
            Exit Sub
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Imports a KASPOA record keyed by FIRMA and NUMMER. Every non-key column is stored as a
    ''' trimmed string from iBSStr, and no iBSDec, iBSInt or iBSDate call is made here.
    ''' </summary>
    Private Sub L_IMPORT_KASPOA(ByVal _x As String)

        Dim FIRMA As Integer
        Dim NUMMER As String
        Dim drKASPOA As DataRow
        Try

            FIRMA = iBSInt(GetItemID(_x, "IBS_KASPOA:FIRMA"))
            NUMMER = iBSStr(GetItemID(_x, "NUMMER")).Trim

            'Wenn der Datensatz dem Standard-Datensatz zugewiesen war, dann auch alle anderen dem Standarddatensatz zuweisen
            If iBSInt(FIRMA_Q.Value) = FIRMA Then FIRMA = iBSInt(FIRMA_Z.Value)

            If CB_DEL.Checked = True Then

                Using myCMD As New Odbc.OdbcCommand
                    Try
                        myCMD.Connection = cnnPGMKAIBS

                        myCMD.Parameters.Clear()
                        myCMD.CommandText = "DELETE FROM KASPOA WHERE FIRMA = ? AND NUMMER = ?"
                        myCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FIRMA
                        myCMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NUMMER
                        myCMD.CommandType = System.Data.CommandType.Text

                        myCMD.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using

            End If

            'Neue Daten einfügen
            drKASPOA = dtKASPOA.NewRow

            drKASPOA("FIRMA") = FIRMA
            drKASPOA("NUMMER") = NUMMER

            drKASPOA("ASTRA") = iBSStr(GetItemID(_x, "ASTRA")).Trim
            drKASPOA("BEZEICHNUNG") = iBSStr(GetItemID(_x, "BEZEICHNUNG")).Trim
            drKASPOA("DRBEZ_MAS") = iBSStr(GetItemID(_x, "DRBEZ_MAS")).Trim
            drKASPOA("DRNEP") = iBSStr(GetItemID(_x, "DRNEP")).Trim
            drKASPOA("DRUCKBEZ") = iBSStr(GetItemID(_x, "DRUCKBEZ")).Trim
            drKASPOA("ENTFAELLT") = iBSStr(GetItemID(_x, "ENTFAELLT")).Trim
            drKASPOA("FIKTIV") = iBSStr(GetItemID(_x, "FIKTIV")).Trim
            drKASPOA("GAEB") = iBSStr(GetItemID(_x, "GAEB")).Trim
            drKASPOA("KOMMENTAR") = iBSStr(GetItemID(_x, "KOMMENTAR")).Trim
            drKASPOA("KURZ") = iBSStr(GetItemID(_x, "KURZ")).Trim
            drKASPOA("NACHTRAG") = iBSStr(GetItemID(_x, "NACHTRAG")).Trim
            drKASPOA("NEP") = iBSStr(GetItemID(_x, "NEP")).Trim
            drKASPOA("NEP_UM") = iBSStr(GetItemID(_x, "NEP_UM")).Trim
            drKASPOA("NICHT_UM") = iBSStr(GetItemID(_x, "NICHT_UM")).Trim
            drKASPOA("NURTEXT") = iBSStr(GetItemID(_x, "NURTEXT")).Trim
            drKASPOA("PAUSCHAL") = iBSStr(GetItemID(_x, "PAUSCHAL")).Trim
            drKASPOA("REGIE") = iBSStr(GetItemID(_x, "REGIE")).Trim
            drKASPOA("STAFFEL") = iBSStr(GetItemID(_x, "STAFFEL")).Trim
            drKASPOA("U_VERSION") = iBSStr(GetItemID(_x, "U_VERSION")).Trim
            drKASPOA("VORUMLAGE") = iBSStr(GetItemID(_x, "VORUMLAGE")).Trim
            drKASPOA("ZULAGE") = iBSStr(GetItemID(_x, "ZULAGE")).Trim

            dtKASPOA.Rows.Add(drKASPOA)

            Try
                ' KASPOA_OK plus KASPOA_NO only covers records that reach this Update, since
                ' exceptions earlier in the method skip both counters.
                daKASPOA.Update(dtKASPOA)
                KASPOA_OK += 1
            Catch ex As Exception
                dtKASPOA.Rows.Remove(drKASPOA)
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Die Positionsart mit der Nummer " & "'" & NUMMER & "' wurde nicht überschrieben!"
                dtPROTO.Rows.Add(drPROTO)

                KASPOA_NO += 1
            End Try


        Catch e As Exception
            Dim st As New StackTrace()
            ' As in the other methods, the exception is handed to Fehlermeldung and the record is
            ' dropped without a dtPROTO entry.
            Dim tmp As New Fehlermeldung(st, e, False, "")
            Exit Sub
        Finally

        End Try
    End Sub

#End Region

End Class
