' Saves the invoice record being edited in this form. It loads the one KABPRA row that matches
' firm, project, KTR and number, copies the form fields into it, derives ART from SB_ARNR, and
' writes the row back through daKABPRA. If no row exists, it shows a prompt to enter a number
' instead of saving. After a successful save it reloads the list, redisplays the record and
' activates its grid row.
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABAZ111
    Inherits iBSForm

    ''' <summary>
    ''' Uses the shared connection cnnPGMKAIBS and the adapter daKABPRA. dtKABPRA is replaced on
    ''' each call, so the update only touches the freshly loaded row.
    ''' </summary>
    Sub L_SPEICHERN()
        Dim cmmODBC As New Odbc.OdbcCommand
        Try
            cmmODBC.Connection = cnnPGMKAIBS

            ' ODBC '?' placeholders are positional, so the Add order below must stay FIRMA,
            ' PROJEKT, KTR, AZNR to match the WHERE clause.
            cmmODBC.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND AZNR = ?"
            cmmODBC.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmmODBC.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            cmmODBC.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = DD_KTR.Value
            cmmODBC.Parameters.Add("AZNR", Odbc.OdbcType.Char).Value = NUMMER.Value
            cmmODBC.CommandType = CommandType.Text
            ' The adapter keeps this select command, and daKABPRA.Update later writes dtKABPRA's
            ' changes.
            daKABPRA.SelectCommand = cmmODBC
            dtKABPRA = New DataTable
            daKABPRA.Fill(dtKABPRA)
        Catch ex As Exception
            ' A load failure reports the error and leaves without saving. The command is disposed
            ' here because the Finally below belongs only to the second Try.
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
            cmmODBC.Dispose()
            Exit Sub
        End Try
        Try
            ' If the query returned no record, Rows(0) throws here and control jumps to the Catch,
            ' where Rows.Count = 0 selects the prompt branch.
            dtKABPRA.Rows(0).Item("BNR") = BNR.Value
            dtKABPRA.Rows(0).Item("ZSUM_E") = ZSUM_E.Value
            dtKABPRA.Rows(0).Item("SSUM_E") = SSUM_E.Value
            dtKABPRA.Rows(0).Item("RSUM_E") = RSUM_E.Value
            dtKABPRA.Rows(0).Item("MWST") = MWST.Value
            dtKABPRA.Rows(0).Item("KZ_STORNO") = KZ_STORNO.Value
            Try
                ' A result equal to the midnight literal stores DBNull; otherwise the converted
                ' date is stored. A conversion error is swallowed, leaving RVOM at its loaded
                ' value while the save continues.
                If GL.iBSDate(RVOM.Value) = "#12:00:00 AM#" Then
                    dtKABPRA.Rows(0).Item("RVOM") = DBNull.Value
                Else
                    dtKABPRA.Rows(0).Item("RVOM") = GL.iBSDate(RVOM.Value)
                End If
            Catch ex As Exception

            End Try
            Try
                If GL.iBSDate(ZVOM.Value) = "#12:00:00 AM#" Then
                    dtKABPRA.Rows(0).Item("ZVOM") = DBNull.Value
                Else
                    dtKABPRA.Rows(0).Item("ZVOM") = GL.iBSDate(ZVOM.Value)
                End If
            Catch ex As Exception

            End Try
            dtKABPRA.Rows(0).Item("MWST") = MWST.Value
            dtKABPRA.Rows(0).Item("AUSF") = AUSF.Value
            dtKABPRA.Rows(0).Item("ABNR") = SB_ARNR.Value
            dtKABPRA.Rows(0).Item("ZSUM_1") = ZSUM_1.Value
            dtKABPRA.Rows(0).Item("ZSUM_2") = ZSUM_2.Value
            dtKABPRA.Rows(0).Item("ZSUM_3") = ZSUM_3.Value
            dtKABPRA.Rows(0).Item("ZSUM_4") = ZSUM_4.Value
            dtKABPRA.Rows(0).Item("ZSUM_5") = ZSUM_5.Value
            dtKABPRA.Rows(0).Item("SSUM_1") = SSUM_1.Value
            dtKABPRA.Rows(0).Item("SSUM_2") = SSUM_2.Value
            dtKABPRA.Rows(0).Item("SSUM_3") = SSUM_3.Value
            dtKABPRA.Rows(0).Item("SSUM_4") = SSUM_4.Value
            dtKABPRA.Rows(0).Item("SSUM_5") = SSUM_5.Value
            ' Each line has its own catch, so a failing line leaves only its own ZVOM_n column at
            ' its loaded value.
            Try
                If GL.iBSDate(ZVOM_1.Value) = "#12:00:00 AM#" Then dtKABPRA.Rows(0).Item("ZVOM_1") = DBNull.Value Else dtKABPRA.Rows(0).Item("ZVOM_1") = GL.iBSDate(ZVOM_1.Value)
            Catch ex As Exception
            End Try
            Try
                If GL.iBSDate(ZVOM_2.Value) = "#12:00:00 AM#" Then dtKABPRA.Rows(0).Item("ZVOM_2") = DBNull.Value Else dtKABPRA.Rows(0).Item("ZVOM_2") = GL.iBSDate(ZVOM_2.Value)
            Catch ex As Exception
            End Try
            Try
                If GL.iBSDate(ZVOM_3.Value) = "#12:00:00 AM#" Then dtKABPRA.Rows(0).Item("ZVOM_3") = DBNull.Value Else dtKABPRA.Rows(0).Item("ZVOM_3") = GL.iBSDate(ZVOM_3.Value)
            Catch ex As Exception
            End Try
            Try
                If GL.iBSDate(ZVOM_4.Value) = "#12:00:00 AM#" Then dtKABPRA.Rows(0).Item("ZVOM_4") = DBNull.Value Else dtKABPRA.Rows(0).Item("ZVOM_4") = GL.iBSDate(ZVOM_4.Value)
            Catch ex As Exception
            End Try
            Try
                If GL.iBSDate(ZVOM_5.Value) = "#12:00:00 AM#" Then dtKABPRA.Rows(0).Item("ZVOM_5") = DBNull.Value Else dtKABPRA.Rows(0).Item("ZVOM_5") = GL.iBSDate(ZVOM_5.Value)
            Catch ex As Exception

            End Try
            ' für alle Rechnungen
            If SB_ARNR.Value > 0 And SB_ARNR.Value < 999 Then
                dtKABPRA.Rows(0).Item("ART") = "A"
                ART.Value = "Abschlagsrechnung"
            ElseIf SB_ARNR.Value = 999 Then
                dtKABPRA.Rows(0).Item("ART") = "S"
                ART.Value = "Schlußrechnung"
            Else
                dtKABPRA.Rows(0).Item("ART") = "N"
                ART.Value = "Rechnung"
            End If
            dtKABPRA.Rows(0).Item("TEXT") = H_TEXT.Value
            dtKABPRA.Rows(0).Item("LSTAND") = LSTAND.Value

            ' Reached only if every assignment outside the inner date Trys succeeded.
            daKABPRA.Update(dtKABPRA)
        Catch ex As Exception
            ' A row existed, so an assignment or the Update failed and the error is reported. No
            ' row means the number is not on file, which leads to the prompt.
            If dtKABPRA.Rows.Count > 0 Then
                Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End If
            ' The prompt is built as ID-keyed items in ASKText: texts T0 to T5 and buttons B0 to
            ' B5, with only B0 captioned. DollarStatus is reset before ASK displays it.
            ASKText = ""
            PutItemID(ASKText, "T0", "Zum Anlegen einer neuen Rechnung geben Sie bitte die Nummer ein")
            PutItemID(ASKText, "T1", "und lösen Sie dann mit 'Enter' aus!")
            PutItemID(ASKText, "T2", "gelöscht werden?")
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
            Exit Sub
        Finally
            ' Runs after success and after each Exit Sub in the Catch above, so the command is
            ' released in every path out of the second Try.
            If Not cmmODBC Is Nothing Then cmmODBC.Dispose()
        End Try
        ' NUMMER is saved and restored around L_HOLE_AZ, so L_ANZ and the grid search below use
        ' the number just saved.
        Dim ZAHL As Integer
        ZAHL = NUMMER.Value
        L_HOLE_AZ()
        NUMMER.Value = ZAHL
        L_ANZ(GL.iBSInt(NUMMER.Value))
        ' Stops at the first row whose AZNR matches and activates it. Rows before it are
        ' deactivated, and rows after it are not touched.
        For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In AZANZ.Rows
            If GL.iBSInt(ROW.Cells("AZNR").Value) = NUMMER.Value Then
                ROW.Activated = True
                Exit Sub
            Else
                ROW.Activated = False
            End If
        Next
    End Sub
End Class
