' Restores archived project data into the database, one archived text line per call. Each method
' reads named fields from the line through GetItemID and builds a new row under firm FA_NEU and
' either the archived project number or PR_NEU. When Projekt_überschreiben is set, it first
' deletes any stored record with the same key through cnnPGMKAIBS, then writes the row through the
' matching data adapter. Both methods share form state: CB_PRO, PR_NEU, FA_NEU,
' Projekt_überschreiben, their own guard flag, and the dtKABPRT/daKABPRT or dtKABPOA/daKABPOA
' pairs. Failures are reported through GL.Fehlermeldung and do not reach the caller.
Imports GL.GLModule
Imports GL.UFModule
Imports CYLARIA.ENTW.iBS

Imports CR = System.Windows.Forms.Cursor
Imports ENV = BAR.BARModul
Imports FB = System.Windows.Forms.FolderBrowserDialog
Imports FZ = Ionic.Zip.ZipFile
Imports ZIP = Ionic.Zip

Partial Friend Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Momentan nicht genutzte/mögliche Funktionen im Archivierungslauf "

#Region " Neue Funktionen: "

#End Region


#Region " Datanbank "

#End Region

#End Region

#Region " Datanbank "
#Region " Re-Archiv Projekte"
    ''' <summary>
    ''' Restores one archived header line into KABPRT under FA_NEU and the final project number.
    ''' Does nothing unless CB_PRO is set.
    ''' </summary>
    Private Sub L_REARCHIV_KABPRT(ByVal _satz As String)

        ' Either guard ends the call before any field is read, so neither the database nor
        ' dtKABPRT is touched.
        If kabprt_fehlt Then Exit Sub
        If (CB_PRO = False) Then Exit Sub

        ' The outer Catch also receives the error rethrown after a failed adapter update. It
        ' reports the error and returns normally, so the caller sees no exception.
        Try

            ' Neu in KABPRT

            Dim __projekt As String = iBSStr(GetItemID(_satz, "PROJEKT")).Trim
            ' An empty PR_NEU keeps the archived project number; any other value moves every
            ' restored record to that number.
            If PR_NEU = "" Then
            Else
                ' PR_NEU replaces the trimmed archived value as it stands, so a line archived
                ' under "P1" is written as "P2" when PR_NEU is "P2".
                __projekt = PR_NEU
            End If
            ' Runs on the final project number, after PR_NEU has been applied.
            Call L_MUSTER(__projekt)

            ' FIRMA and PROJEKT are set before the delete so that it removes exactly the key the
            ' new row will take.
            Dim drPROLISTE As DataRow = dtKABPRT.NewRow
            ' The firm is always FA_NEU; no firm value is read from the archived line.
            drPROLISTE.Item("FIRMA") = FA_NEU
            drPROLISTE.Item("PROJEKT") = __projekt


            ' Primary Key Feld
            If (Projekt_überschreiben = True) Then
                ' The delete runs as its own command, outside the adapter. RejectChanges further
                ' down only undoes the new DataRow and does not bring a deleted record back.
                Using cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand
                    ' Any error from the delete is caught here without a report, and the method
                    ' goes on to build and insert the row.
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        ' ODBC binds the ? placeholders by position, so the parameters below must
                        ' be added in the order FIRMA, PROJEKT.
                        cmd.CommandText = "DELETE KABPRT WHERE FIRMA = ? AND PROJEKT = ?"

                        cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FA_NEU
                        cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = __projekt
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()

                    Catch ex As Exception

                    End Try
                End Using
            End If

            ' The address fields are copied one to one from the archived line, each with
            ' surrounding blanks removed.
            drPROLISTE.Item("A_ANREDE") = iBSStr(GetItemID(_satz, "A_ANREDE")).Trim
            drPROLISTE.Item("A_NAME1") = iBSStr(GetItemID(_satz, "A_NAME1")).Trim
            drPROLISTE.Item("A_NAME2") = iBSStr(GetItemID(_satz, "A_NAME2")).Trim
            drPROLISTE.Item("A_NAME3") = iBSStr(GetItemID(_satz, "A_NAME3")).Trim
            drPROLISTE.Item("A_NAME4") = iBSStr(GetItemID(_satz, "A_NAME4")).Trim
            drPROLISTE.Item("A_STR") = iBSStr(GetItemID(_satz, "A_STR")).Trim
            drPROLISTE.Item("A_LKZ") = iBSStr(GetItemID(_satz, "A_LKZ")).Trim
            drPROLISTE.Item("A_PLZ") = iBSStr(GetItemID(_satz, "A_PLZ")).Trim
            drPROLISTE.Item("A_ORT") = iBSStr(GetItemID(_satz, "A_ORT")).Trim
            drPROLISTE.Item("R_ANREDE") = iBSStr(GetItemID(_satz, "R_ANREDE")).Trim
            drPROLISTE.Item("R_NAME1") = iBSStr(GetItemID(_satz, "R_NAME1")).Trim
            drPROLISTE.Item("R_NAME2") = iBSStr(GetItemID(_satz, "R_NAME2")).Trim
            drPROLISTE.Item("R_NAME3") = iBSStr(GetItemID(_satz, "R_NAME3")).Trim
            drPROLISTE.Item("R_NAME4") = iBSStr(GetItemID(_satz, "R_NAME4")).Trim
            drPROLISTE.Item("R_STR") = iBSStr(GetItemID(_satz, "R_STR")).Trim
            drPROLISTE.Item("R_LKZ") = iBSStr(GetItemID(_satz, "R_LKZ")).Trim
            drPROLISTE.Item("R_PLZ") = iBSStr(GetItemID(_satz, "R_PLZ")).Trim
            drPROLISTE.Item("R_ORT") = iBSStr(GetItemID(_satz, "R_ORT")).Trim
            drPROLISTE.Item("P01") = iBSStr(GetItemID(_satz, "P01")).Trim
            drPROLISTE.Item("P02") = iBSStr(GetItemID(_satz, "P02")).Trim

            ' Adding the row gives it the Added state, so the Update below issues an insert for
            ' it.
            dtKABPRT.Rows.Add(drPROLISTE)

            Try
                ' The row must already be in dtKABPRT here, as the adapter writes the pending rows
                ' of the table.
                daKABPRT.Update(dtKABPRT)
            Catch ex As Exception
                ' RejectChanges on an Added row removes it from dtKABPRT, so a failed insert is
                ' not left pending for the next Update on this table.
                drPROLISTE.RejectChanges()
                ' Rethrowing hands the error to the outer Catch, which reports it.
                Throw
            End Try

        Catch ex As Exception
            Dim st As New StackTrace
            ' The error is passed on for reporting together with the captured stack trace; nothing
            ' is retried.
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Restores one archived position line into KABPOA under FA_NEU and the final project number;
    ''' the position keeps its archived NUMMER. Does nothing unless CB_PRO is set.
    ''' </summary>
    Private Sub L_REARCHIV_KABPOA(ByVal _satz As String)

        ' As in the header restore, either guard ends the call before any field is read.
        If kabpoa_fehlt Then Exit Sub
        If (CB_PRO = False) Then Exit Sub

        ' Lets the form handle pending messages between positions, since one run may restore many
        ' position lines.
        Windows.Forms.Application.DoEvents()

        Try

            ' Neu in KABPOA

            Dim __projekt As String = iBSStr(GetItemID(_satz, "PROJEKT")).Trim
            ' The same PR_NEU rule as for the header keeps the positions under the same project
            ' number as their header.
            If PR_NEU = "" Then
            Else
                __projekt = PR_NEU
            End If
            Call L_MUSTER(__projekt)

            Dim drPROLISTE As DataRow = dtKABPOA.NewRow
            drPROLISTE.Item("FIRMA") = FA_NEU
            drPROLISTE.Item("PROJEKT") = __projekt
            ' The position number is taken from the archive unchanged; for example, position 10 of
            ' project P1 restored with PR_NEU "P2" is stored as P2 with NUMMER 10.
            drPROLISTE.Item("NUMMER") = iBSInt(GetItemID(_satz, "NUMMER"))

            ' Primary Key Feld
            If (Projekt_überschreiben = True) Then
                ' This delete also runs outside the adapter and is not undone by RejectChanges.
                Using cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        ' The key has three parts, so only the single position with this NUMMER is
                        ' removed, never the project's other positions.
                        cmd.CommandText = "DELETE KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"

                        cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FA_NEU
                        cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = __projekt
                        ' NUMMER is parsed from the line again here, giving the same value that
                        ' was placed in the row above.
                        cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(GetItemID(_satz, "NUMMER"))

                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()

                    Catch ex As Exception

                    End Try
                End Using
            End If

            ' The text fields are trimmed copies of the archived values.
            drPROLISTE.Item("BEZEICHNUNG") = iBSStr(GetItemID(_satz, "BEZEICHNUNG")).Trim
            drPROLISTE.Item("KURZ") = iBSStr(GetItemID(_satz, "KURZ")).Trim
            drPROLISTE.Item("GAEB") = iBSStr(GetItemID(_satz, "GAEB")).Trim
            drPROLISTE.Item("ASTRA") = iBSStr(GetItemID(_satz, "ASTRA")).Trim
            ' Each "|" in the archived comment becomes a line break, so "Line1|Line2" is stored as
            ' two lines.
            drPROLISTE.Item("KOMMENTAR") = iBSStr(GetItemID(_satz, "KOMMENTAR")).Trim.Replace("|", vbCrLf)
            drPROLISTE.Item("U_VERSION") = iBSStr(GetItemID(_satz, "U_VERSION")).Trim
            drPROLISTE.Item("DRNEP") = iBSStr(GetItemID(_satz, "DRNEP")).Trim

            ' Only "True" or "T" after trimming sets a flag; any other value, including an empty
            ' field, stores false. The same rule holds for every flag below.
            If iBSStr(GetItemID(_satz, "DRUCKBEZ")).Trim = "True" Or iBSStr(GetItemID(_satz, "DRUCKBEZ")).Trim = "T" Then
                drPROLISTE.Item("DRUCKBEZ") = iBSDBBool(True)
            Else
                drPROLISTE.Item("DRUCKBEZ") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_satz, "DRBEZ_MAS")).Trim = "True" Or iBSStr(GetItemID(_satz, "DRBEZ_MAS")).Trim = "T" Then
                drPROLISTE.Item("DRBEZ_MAS") = iBSDBBool(True)
            Else
                drPROLISTE.Item("DRBEZ_MAS") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_satz, "NEP")).Trim = "True" Or iBSStr(GetItemID(_satz, "NEP")).Trim = "T" Then
                drPROLISTE.Item("NEP") = iBSDBBool(True)
            Else
                drPROLISTE.Item("NEP") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_satz, "NACHTRAG")).Trim = "True" Or iBSStr(GetItemID(_satz, "NACHTRAG")).Trim = "T" Then
                drPROLISTE.Item("NACHTRAG") = iBSDBBool(True)
            Else
                drPROLISTE.Item("NACHTRAG") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_satz, "ENTFAELLT")).Trim = "True" Or iBSStr(GetItemID(_satz, "ENTFAELLT")).Trim = "T" Then
                drPROLISTE.Item("ENTFAELLT") = iBSDBBool(True)
            Else
                drPROLISTE.Item("ENTFAELLT") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_satz, "ZULAGE")).Trim = "True" Or iBSStr(GetItemID(_satz, "ZULAGE")).Trim = "T" Then
                drPROLISTE.Item("ZULAGE") = iBSDBBool(True)
            Else
                drPROLISTE.Item("ZULAGE") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_satz, "STAFFEL")).Trim = "True" Or iBSStr(GetItemID(_satz, "STAFFEL")).Trim = "T" Then
                drPROLISTE.Item("STAFFEL") = iBSDBBool(True)
            Else
                drPROLISTE.Item("STAFFEL") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_satz, "FIKTIV")).Trim = "True" Or iBSStr(GetItemID(_satz, "FIKTIV")).Trim = "T" Then
                drPROLISTE.Item("FIKTIV") = iBSDBBool(True)
            Else
                drPROLISTE.Item("FIKTIV") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_satz, "NICHT_UM")).Trim = "True" Or iBSStr(GetItemID(_satz, "NICHT_UM")).Trim = "T" Then
                drPROLISTE.Item("NICHT_UM") = iBSDBBool(True)
            Else
                drPROLISTE.Item("NICHT_UM") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_satz, "NEP_UM")).Trim = "True" Or iBSStr(GetItemID(_satz, "NEP_UM")).Trim = "T" Then
                drPROLISTE.Item("NEP_UM") = iBSDBBool(True)
            Else
                drPROLISTE.Item("NEP_UM") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_satz, "VORUMLAGE")).Trim = "True" Or iBSStr(GetItemID(_satz, "VORUMLAGE")).Trim = "T" Then
                drPROLISTE.Item("VORUMLAGE") = iBSDBBool(True)
            Else
                drPROLISTE.Item("VORUMLAGE") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_satz, "NURTEXT")).Trim = "True" Or iBSStr(GetItemID(_satz, "NURTEXT")).Trim = "T" Then
                drPROLISTE.Item("NURTEXT") = iBSDBBool(True)
            Else
                drPROLISTE.Item("NURTEXT") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_satz, "PAUSCHAL")).Trim = "True" Or iBSStr(GetItemID(_satz, "PAUSCHAL")).Trim = "T" Then
                drPROLISTE.Item("PAUSCHAL") = iBSDBBool(True)
            Else
                drPROLISTE.Item("PAUSCHAL") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_satz, "REGIE")).Trim = "True" Or iBSStr(GetItemID(_satz, "REGIE")).Trim = "T" Then
                drPROLISTE.Item("REGIE") = iBSDBBool(True)
            Else
                drPROLISTE.Item("REGIE") = iBSDBBool(False)
            End If

            ' Adding the row gives it the Added state, which makes the following Update insert it.
            dtKABPOA.Rows.Add(drPROLISTE)

            Try
                ' The row must already be in dtKABPOA here, as the adapter writes the pending rows
                ' of the table.
                daKABPOA.Update(dtKABPOA)
            Catch ex As Exception
                ' Removing the Added row keeps a failed position from staying pending in dtKABPOA
                ' for the next Update.
                drPROLISTE.RejectChanges()
                ' Rethrowing hands the error to the outer Catch, which reports it.
                Throw
            End Try

        Catch ex As Exception
            ' The outer handler reports the error and returns, so the caller can go on with the
            ' next position line.
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        Finally
        End Try

    End Sub
#End Region
#End Region
End Class
