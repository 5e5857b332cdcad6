' Imports one exported record per call into one of four tables (KASSDA, KASPST, KASKAT, KASBKR),
' reading each field from the record string by name through UFModule.GetItemID. Each method maps
' the record's company number from FIRMA_Q to FIRMA_Z when they match, and deletes the stored row
' with the same key when CB_DEL is checked. It then adds a new row to the form's DataTable and
' writes it through that table's data adapter. The methods share the connection cnnPGMKAIBS, the
' per-table DataTables, adapters and OK/NO counters, and the log table dtPROTO with the rest of
' the class. The delete always runs before the row is added, so a checked CB_DEL makes the record
' replace the stored one.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win

Partial Friend Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "KASSDA"

    ''' <summary>
    ''' Imports one KASSDA record keyed by company and NUMMER. Apart from FIRMA, every column is
    ''' stored as a trimmed string taken straight from the record.
    ''' </summary>
    Private Sub L_IMPORT_KASSDA(_x As String)

        Try
            Dim MyFIRMA As Integer = iBSInt(UFModule.GetItemID(_x, "IBS_KASSDA:FIRMA"))
            Dim MyNUMMER As String = iBSStr(UFModule.GetItemID(_x, "NUMMER")).Trim

            ' Only records of the source company are moved. For example, with FIRMA_Q = 1 and
            ' FIRMA_Z = 5, a record with FIRMA 1 is stored under 5, while a record with FIRMA 3
            ' keeps 3. The remapped number is used for both the delete and the new row.
            If iBSInt(FIRMA_Q.Value) = MyFIRMA Then
                MyFIRMA = iBSInt(FIRMA_Z.Value)
            End If

            ' A failing delete is swallowed by the empty Catch, and the insert below still runs. A
            ' stored row that was not removed can then make Update fail, which lands in the "nicht
            ' überschrieben" log branch.
            If CB_DEL.Checked Then
                Using MyOleDbCommand As New OdbcCommand
                    Try
                        MyOleDbCommand.Connection = cnnPGMKAIBS
                        MyOleDbCommand.Parameters.Clear()
                        MyOleDbCommand.CommandText = "DELETE FROM KASSDA WHERE FIRMA = ? AND NUMMER = ?"
                        ' ODBC binds the ? placeholders by position in the order parameters are
                        ' added, so this order must match FIRMA then NUMMER in the SQL text.
                        MyOleDbCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = MyFIRMA
                        MyOleDbCommand.Parameters.Add("NUMMER", OdbcType.Char).Value = MyNUMMER
                        MyOleDbCommand.CommandType = CommandType.Text
                        MyOleDbCommand.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If

            Dim MyNEWROW As DataRow = dtKASSDA.NewRow
            MyNEWROW.Item("FIRMA") = MyFIRMA
            MyNEWROW.Item("NUMMER") = MyNUMMER
            MyNEWROW.Item("BEZ") = iBSStr(UFModule.GetItemID(_x, "BEZ")).Trim
            MyNEWROW.Item("GER_BETR") = iBSStr(UFModule.GetItemID(_x, "GER_BETR")).Trim
            MyNEWROW.Item("GER_LOHN") = iBSStr(UFModule.GetItemID(_x, "GER_LOHN")).Trim
            MyNEWROW.Item("KA") = iBSStr(UFModule.GetItemID(_x, "KA")).Trim
            MyNEWROW.Item("KA_AFA") = iBSStr(UFModule.GetItemID(_x, "KA_AFA")).Trim
            MyNEWROW.Item("KA_BST") = iBSStr(UFModule.GetItemID(_x, "KA_BST")).Trim
            MyNEWROW.Item("KA_LOHN") = iBSStr(UFModule.GetItemID(_x, "KA_LOHN")).Trim
            MyNEWROW.Item("KA_REIFEN") = iBSStr(UFModule.GetItemID(_x, "KA_REIFEN")).Trim
            MyNEWROW.Item("KA_REP") = iBSStr(UFModule.GetItemID(_x, "KA_REP")).Trim
            MyNEWROW.Item("KA_STEUER") = iBSStr(UFModule.GetItemID(_x, "KA_STEUER")).Trim
            MyNEWROW.Item("KA_VERSI") = iBSStr(UFModule.GetItemID(_x, "KA_VERSI")).Trim
            MyNEWROW.Item("KA_ZINS") = iBSStr(UFModule.GetItemID(_x, "KA_ZINS")).Trim
            MyNEWROW.Item("RART") = iBSStr(UFModule.GetItemID(_x, "RART")).Trim
            MyNEWROW.Item("TABELLE") = iBSStr(UFModule.GetItemID(_x, "TABELLE")).Trim
            MyNEWROW.Item("U_VERSION") = iBSStr(UFModule.GetItemID(_x, "U_VERSION")).Trim
            dtKASSDA.Rows.Add(MyNEWROW)

            Try
                ' Update sends every pending row in dtKASSDA. A row that failed is taken out again
                ' below, so later calls do not send it again.
                daKASSDA.Update(dtKASSDA)
                KASSDA_OK += 1
            Catch ex As Exception
                dtKASSDA.Rows.Remove(MyNEWROW)
                ' Each failed record adds one line to dtPROTO naming its key, and bumps KASSDA_NO
                ' instead of KASSDA_OK. Together the two counters count every record that reached
                ' the Update.
                drPROTO = dtPROTO.NewRow
                drPROTO.Item("TEXT") = "Die Stammdatenart mit der Nummer '" & MyNUMMER & "' wurde nicht überschrieben!"
                dtPROTO.Rows.Add(drPROTO)
                KASSDA_NO += 1
            End Try
        Catch ex As Exception
            ' Reached when reading or converting the record fails before or while building the
            ' row. The failure is reported through Fehlermeldung, and neither counter changes for
            ' this record.
            Dim st As New StackTrace()
            Dim MyFehler = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

    End Sub

#End Region

#Region "KASPST"

    ''' <summary>
    ''' Imports one KASPST record, keyed by company and STATUS instead of a NUMMER. It follows the
    ''' same remap, optional delete, add and Update sequence as the KASSDA import.
    ''' </summary>
    Private Sub L_IMPORT_KASPST(_x As String)

        Try
            Dim MyFIRMA As Integer = iBSInt(UFModule.GetItemID(_x, "IBS_KASPST:FIRMA"))
            Dim MySTATUS As String = iBSStr(UFModule.GetItemID(_x, "STATUS")).Trim

            If iBSInt(FIRMA_Q.Value) = MyFIRMA Then
                MyFIRMA = iBSInt(FIRMA_Z.Value)
            End If

            If CB_DEL.Checked Then
                Using MyOleDbCommand As New OdbcCommand
                    Try
                        MyOleDbCommand.Connection = cnnPGMKAIBS
                        MyOleDbCommand.Parameters.Clear()
                        ' STATUS is the second key column here. The parameters below are added in
                        ' the placeholder order.
                        MyOleDbCommand.CommandText = "DELETE FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                        MyOleDbCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = MyFIRMA
                        MyOleDbCommand.Parameters.Add("STATUS", OdbcType.Char).Value = MySTATUS
                        MyOleDbCommand.CommandType = CommandType.Text
                        MyOleDbCommand.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If

            Dim MyNEWROW As DataRow = dtKASPST.NewRow
            MyNEWROW.Item("FIRMA") = MyFIRMA
            MyNEWROW.Item("STATUS") = MySTATUS
            MyNEWROW.Item("ARCHIV") = iBSStr(UFModule.GetItemID(_x, "ARCHIV")).Trim
            MyNEWROW.Item("BEZEICHNUNG") = iBSStr(UFModule.GetItemID(_x, "BEZEICHNUNG")).Trim
            MyNEWROW.Item("KATEGORIE") = iBSStr(UFModule.GetItemID(_x, "KATEGORIE")).Trim
            MyNEWROW.Item("KOMMENTAR") = iBSStr(UFModule.GetItemID(_x, "KOMMENTAR")).Trim
            MyNEWROW.Item("LOESCHEN") = iBSStr(UFModule.GetItemID(_x, "LOESCHEN")).Trim
            MyNEWROW.Item("U_VERSION") = iBSStr(UFModule.GetItemID(_x, "U_VERSION")).Trim
            dtKASPST.Rows.Add(MyNEWROW)

            Try
                daKASPST.Update(dtKASPST)
                KASPST_OK += 1
            Catch ex As Exception
                ' The failed row is removed so that later Update calls on dtKASPST do not send it
                ' again.
                dtKASPST.Rows.Remove(MyNEWROW)
                drPROTO = dtPROTO.NewRow
                drPROTO.Item("TEXT") = "Der Projektstatus mit der Nummer '" & MySTATUS & "' wurde nicht überschrieben!"
                dtPROTO.Rows.Add(drPROTO)
                KASPST_NO += 1
            End Try
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim MyFehler = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

    End Sub

#End Region

#Region "KASKAT"

    ''' <summary>
    ''' Imports one KASKAT record keyed by company and NUMMER. Unlike the other imports, it converts
    ''' three date columns and one decimal column instead of storing only strings.
    ''' </summary>
    Private Sub L_IMPORT_KASKAT(_x As String)

        Try
            Dim MyFIRMA As Integer = iBSInt(UFModule.GetItemID(_x, "IBS_KASKAT:FIRMA"))
            Dim MyNUMMER As String = iBSStr(UFModule.GetItemID(_x, "NUMMER")).Trim
            If iBSInt(FIRMA_Q.Value) = MyFIRMA Then
                MyFIRMA = iBSInt(FIRMA_Z.Value)
            End If

            If CB_DEL.Checked Then
                Using MyOleDbCommand As New OdbcCommand
                    Try
                        MyOleDbCommand.Connection = cnnPGMKAIBS
                        MyOleDbCommand.Parameters.Clear()
                        MyOleDbCommand.CommandText = "DELETE FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
                        MyOleDbCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = MyFIRMA
                        ' Only the position of this parameter matters to ODBC. As the second one
                        ' added, it fills the NUMMER placeholder.
                        MyOleDbCommand.Parameters.Add("STATUS", OdbcType.Char).Value = MyNUMMER
                        MyOleDbCommand.CommandType = CommandType.Text
                        MyOleDbCommand.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If

            ' Columns that the date blocks below skip are not assigned, so they keep whatever the
            ' new row starts with.
            Dim MyNEWROW As DataRow = dtKASKAT.NewRow
            MyNEWROW.Item("FIRMA") = MyFIRMA
            MyNEWROW.Item("NUMMER") = MyNUMMER
            Try
                ' A value starting with "01.01.0001" is treated as "no date" and the column is
                ' left unset. A value shorter than ten characters makes Substring throw, and the
                ' outer empty Catch also leaves the column unset. A value that cannot be converted
                ' to a date is stored as DBNull instead.
                If UFModule.GetItemID(_x, "AEN_VON").Substring(0, 10) = "01.01.0001" Then
                Else
                    Try
                        MyNEWROW.Item("AEN_VON") = iBSDate(UFModule.GetItemID(_x, "AEN_VON"))
                    Catch ex As Exception
                        MyNEWROW.Item("AEN_VON") = DBNull.Value
                    End Try
                End If
            Catch ex As Exception
            End Try
            MyNEWROW.Item("BEZ") = iBSStr(UFModule.GetItemID(_x, "BEZ")).Trim
            MyNEWROW.Item("ERSTELLT_VON") = iBSStr(UFModule.GetItemID(_x, "ERSTELLT_VON")).Trim
            Try
                ' GILT_AB follows the same three cases as AEN_VON: empty marker, too short, or
                ' unconvertible.
                If UFModule.GetItemID(_x, "GILT_AB").Substring(0, 10) = "01.01.0001" Then
                Else
                    Try
                        MyNEWROW.Item("GILT_AB") = iBSDate(UFModule.GetItemID(_x, "GILT_AB"))
                    Catch ex As Exception
                        MyNEWROW.Item("GILT_AB") = DBNull.Value
                    End Try
                End If
            Catch ex As Exception
            End Try
            Try
                ' GILT_BIS follows the same handling again. Each date sits in its own Try, so one
                ' bad date does not stop the remaining fields from being filled.
                If UFModule.GetItemID(_x, "GILT_BIS").Substring(0, 10) = "01.01.0001" Then
                Else
                    Try
                        MyNEWROW.Item("GILT_BIS") = iBSDate(UFModule.GetItemID(_x, "GILT_BIS"))
                    Catch ex As Exception
                        MyNEWROW.Item("GILT_BIS") = DBNull.Value
                    End Try
                End If
            Catch ex As Exception
            End Try
            MyNEWROW.Item("KOM") = iBSStr(UFModule.GetItemID(_x, "KOM")).Trim
            MyNEWROW.Item("KOPIE_VON") = iBSStr(UFModule.GetItemID(_x, "KOPIE_VON")).Trim
            ' LIE_NR is converted with iBSDec and stored as a number, not a trimmed string.
            MyNEWROW.Item("LIE_NR") = iBSDec(UFModule.GetItemID(_x, "LIE_NR"))
            MyNEWROW.Item("TYP") = iBSStr(UFModule.GetItemID(_x, "TYP")).Trim
            MyNEWROW.Item("UK_AV") = iBSStr(UFModule.GetItemID(_x, "UK_AV")).Trim
            MyNEWROW.Item("UK_GE") = iBSStr(UFModule.GetItemID(_x, "UK_GE")).Trim
            MyNEWROW.Item("UK_LO") = iBSStr(UFModule.GetItemID(_x, "UK_LO")).Trim
            MyNEWROW.Item("UK_MA") = iBSStr(UFModule.GetItemID(_x, "UK_MA")).Trim
            MyNEWROW.Item("UK_TL") = iBSStr(UFModule.GetItemID(_x, "UK_TL")).Trim
            MyNEWROW.Item("U_VERSION") = iBSStr(UFModule.GetItemID(_x, "U_VERSION")).Trim
            dtKASKAT.Rows.Add(MyNEWROW)

            Try
                daKASKAT.Update(dtKASKAT)
                KASKAT_OK += 1
            Catch ex As Exception
                ' The row is removed so that later Update calls on dtKASKAT do not send it again.
                ' The log line names the NUMMER.
                dtKASKAT.Rows.Remove(MyNEWROW)
                drPROTO = dtPROTO.NewRow
                drPROTO.Item("TEXT") = "Der Katalog mit der Nummer '" & MyNUMMER & "' wurde nicht überschrieben!"
                dtPROTO.Rows.Add(drPROTO)
                KASKAT_NO += 1
            End Try
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim MyFehler = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

    End Sub

#End Region

#Region "KASBKR"

    ''' <summary>
    ''' Imports one KASBKR record whose key has three parts: company, JAHR and BKR. All three must
    ''' match for the delete.
    ''' </summary>
    Private Sub L_IMPORT_KASBKR(_x As String)

        Try

            Dim MyFIRMA As Integer = iBSInt(UFModule.GetItemID(_x, "IBS_KASBKR:FIRMA"))
            ' CInt throws on an empty or non-numeric string, and the outer Catch then skips the
            ' record without counting it. For example, " 12 " trims to "12" and becomes 12.
            Dim MyJAHR As Integer = CInt(iBSStr(UFModule.GetItemID(_x, "JAHR")).Trim)
            Dim MyBKR As Integer = CInt(iBSStr(UFModule.GetItemID(_x, "BKR")).Trim)

            If iBSInt(FIRMA_Q.Value) = MyFIRMA Then
                MyFIRMA = iBSInt(FIRMA_Z.Value)
            End If

            If CB_DEL.Checked Then
                Using MyOleDbCommand As New OdbcCommand
                    Try
                        MyOleDbCommand.Connection = cnnPGMKAIBS
                        MyOleDbCommand.Parameters.Clear()
                        ' All three key parts are bound as Int, in the same order as the
                        ' placeholders.
                        MyOleDbCommand.CommandText = "DELETE FROM KASBKR WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"
                        MyOleDbCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = MyFIRMA
                        MyOleDbCommand.Parameters.Add("JAHR", OdbcType.Int).Value = MyJAHR
                        MyOleDbCommand.Parameters.Add("BKR", OdbcType.Int).Value = MyBKR
                        MyOleDbCommand.CommandType = CommandType.Text
                        MyOleDbCommand.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If

            Dim MyNEWROW As DataRow = dtKASBKR.NewRow
            MyNEWROW.Item("FIRMA") = MyFIRMA
            MyNEWROW.Item("JAHR") = MyJAHR
            MyNEWROW.Item("BKR") = MyBKR
            ' The RNR, FINR, RNR_VON and RNR_BIS columns go through iBSInt. The remaining columns,
            ' including RNR15, are stored as trimmed strings.
            MyNEWROW.Item("RNR") = iBSInt(UFModule.GetItemID(_x, "RNR"))
            MyNEWROW.Item("BEZ") = iBSStr(UFModule.GetItemID(_x, "BEZ")).Trim
            MyNEWROW.Item("FINR") = iBSInt(UFModule.GetItemID(_x, "FINR"))
            MyNEWROW.Item("RNR_VON") = iBSInt(UFModule.GetItemID(_x, "RNR_VON"))
            MyNEWROW.Item("RNR_BIS") = iBSInt(UFModule.GetItemID(_x, "RNR_BIS"))
            MyNEWROW.Item("BEREICH") = iBSStr(UFModule.GetItemID(_x, "BEREICH")).Trim
            MyNEWROW.Item("KOM") = iBSStr(UFModule.GetItemID(_x, "KOM")).Trim
            MyNEWROW.Item("P01") = iBSStr(UFModule.GetItemID(_x, "P01")).Trim
            MyNEWROW.Item("P02") = iBSStr(UFModule.GetItemID(_x, "P02")).Trim
            MyNEWROW.Item("P03") = iBSStr(UFModule.GetItemID(_x, "P03")).Trim
            MyNEWROW.Item("P04") = iBSStr(UFModule.GetItemID(_x, "P04")).Trim
            MyNEWROW.Item("P05") = iBSStr(UFModule.GetItemID(_x, "P05")).Trim
            MyNEWROW.Item("BENUTZER") = iBSStr(UFModule.GetItemID(_x, "BENUTZER")).Trim
            MyNEWROW.Item("U_VERSION") = iBSStr(UFModule.GetItemID(_x, "U_VERSION")).Trim
            MyNEWROW.Item("RNR15") = iBSStr(UFModule.GetItemID(_x, "RNR15")).Trim
            dtKASBKR.Rows.Add(MyNEWROW)

            Try
                daKASBKR.Update(dtKASBKR)
                KASBKR_OK += 1
            Catch ex As Exception
                dtKASBKR.Rows.Remove(MyNEWROW)
                drPROTO = dtPROTO.NewRow
                ' The log key joins year and BKR with " - ", so JAHR 7 with BKR 12 is logged as '7
                ' - 12'.
                drPROTO.Item("TEXT") = "Der Belegkreis '" & MyJAHR & " - " & MyBKR & "' wurde nicht überschrieben!"
                dtPROTO.Rows.Add(drPROTO)
                KASBKR_NO += +1
            End Try
        Catch ex As Exception
            ' There is no Exit Sub here, but since this Try is the method's last statement, the
            ' method ends after the report just as the others do.
            Dim st As New StackTrace()
            Dim MyFehler = New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

    End Sub

#End Region

End Class
