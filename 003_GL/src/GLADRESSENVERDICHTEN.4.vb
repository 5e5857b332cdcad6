' Merges one address into a main address in memory: each method loads the rows of one or more
' tables that point to the identifier passed in, and either re-points them to IDENT_HAUPTADRESSE
' or copies them under it. The Lese methods fill form-level adapters and tables, call
' MacheGLADRESSENVERD for every matching column while it still holds the old identifier, and then
' overwrite that column. The Kopiere methods read source rows into a private table and add copies
' to the form-level tables, numbering LFDNR from shared running counters. Nothing here sends
' changes back to the database, and every method reports failure by returning False.
Imports System.Data.Odbc

Partial Public Class GLADRESSENVERDICHTEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Re-points guarantee rows in BV_AVAL (column IDBUERGG) and BV_BUERG (column ID_ADRESSE) from
    ''' ue_IDENT to the main address, in that order. Returns True only when both tables were
    ''' processed. On an exception the rows already changed stay changed in the tables.
    ''' </summary>
    Private Function LeseBV(ByVal ue_IDENT As Long) As Boolean

        Dim Cmd As OdbcCommand = Nothing

        Try

            Cmd = New OdbcCommand

            Cmd.Connection = cnnPGM
            Cmd.CommandText = "SELECT * FROM BV_AVAL WHERE IDBUERGG = ?"
            Cmd.CommandType = CommandType.Text

            ' ODBC binds "?" placeholders by position, not by name, so each Add must follow the
            ' order of the placeholders in the SQL.
            Cmd.Parameters.Add("IDBUERGG", OdbcType.Numeric).Value = ue_IDENT

            daBV_AVAL.SelectCommand = Cmd
            ' Fill adds the selected rows to whatever dtBV_AVAL already holds, and the loop below
            ' walks every row now in the table.
            daBV_AVAL.Fill(dtBV_AVAL)

            Dim DR_BV_AVAL As DataRow

            For Each DR_BV_AVAL In dtBV_AVAL.Rows

                ' The call comes before the assignment, so MacheGLADRESSENVERD sees the row with
                ' IDBUERGG still set to ue_IDENT.
                MacheGLADRESSENVERD(ue_IDENT, "BV_AVAL", "IDBUERGG", DR_BV_AVAL)
                DR_BV_AVAL("IDBUERGG") = IDENT_HAUPTADRESSE

            Next

            ' The first command is disposed before the variable is reused. The Finally block
            ' disposes only the command the variable holds last.
            Cmd.Dispose()

            Cmd = New OdbcCommand

            Cmd.Connection = cnnPGM
            Cmd.CommandText = "SELECT * FROM BV_BUERG WHERE ID_ADRESSE = ?"
            Cmd.CommandType = CommandType.Text

            Cmd.Parameters.Add("ID_ADRESSE", OdbcType.Numeric).Value = ue_IDENT

            daBV_BUERG.SelectCommand = Cmd
            daBV_BUERG.Fill(dtBV_BUERG)

            Dim DR_BV_BUERG As DataRow

            For Each DR_BV_BUERG In dtBV_BUERG.Rows

                MacheGLADRESSENVERD(ue_IDENT, "BV_BUERG", "ID_ADRESSE", DR_BV_BUERG)
                DR_BV_BUERG("ID_ADRESSE") = IDENT_HAUPTADRESSE

            Next
            ' Reached only when both queries and both loops finished without an exception.
            Return True

        Catch ex As Exception

            ' Any failure in either table ends up here. The exception and the current stack trace
            ' go to Fehlermeldung, and False lets the caller tell that the merge did not complete.
            Dim ST As New StackTrace

            Dim BS_Fehler As New Fehlermeldung(ST, ex, False, "")

            Return False

        Finally

            ' Runs on success and on failure, so the last command created is disposed either way.
            If Not Cmd Is Nothing Then

                Cmd.Dispose()

            End If

        End Try

    End Function

    ''' <summary>
    ''' Re-points GETDGDAT rows whose IDENT equals ue_IDENT to the main address, following the same
    ''' pattern as LeseBV for a single table.
    ''' </summary>
    Private Function LeseGela(ByVal ue_IDENT As Long) As Boolean

        Dim Cmd As OdbcCommand = Nothing

        Try

            Cmd = New OdbcCommand

            Cmd.Connection = cnnPGM
            ' The table name carries the schema prefix from DBUSER_GEIBS, which is joined into the
            ' SQL text. Only the identifier is passed as a parameter.
            Cmd.CommandText = "SELECT * FROM " & DBUSER_GEIBS & ".GETDGDAT WHERE IDENT = ?"
            Cmd.CommandType = CommandType.Text

            Cmd.Parameters.Add("IDENT", OdbcType.Numeric).Value = ue_IDENT

            daGETDGDAT.SelectCommand = Cmd
            daGETDGDAT.Fill(dtGETDGDAT)

            Dim DR_GETDGDAT As DataRow

            For Each DR_GETDGDAT In dtGETDGDAT.Rows

                MacheGLADRESSENVERD(ue_IDENT, "GETDGDAT", "IDENT", DR_GETDGDAT)
                DR_GETDGDAT("IDENT") = IDENT_HAUPTADRESSE

            Next
            Return True

        Catch ex As Exception

            Dim ST As New StackTrace

            Dim BS_Fehler As New Fehlermeldung(ST, ex, False, "")

            Return False

        Finally

            If Not Cmd Is Nothing Then

                Cmd.Dispose()

            End If

        End Try

    End Function

    ''' <summary>
    ''' Re-points references in the calculation tables. KABPRO and KASGEW are always processed.
    ''' KABRKO, KABBIE, KABGOZ, KABKOS, KABKTR, KABLIE, KABPRI, KABPRN and KABRAB are processed only
    ''' when their Mit flag is set. The first failure stops all later tables.
    ''' </summary>
    Private Function LeseKalk(ByVal ue_IDENT As Long) As Boolean

        Dim Cmd As OdbcCommand = Nothing

        ' Holds the name of the table currently being processed, so the error message can say at
        ' which step the method stopped.
        Dim CUR_TABLE As String = ""

        Try

            CUR_TABLE = "KABPRO"

            Cmd = New OdbcCommand

            Cmd.Connection = cnnPGM
            ' A project can reference the address in up to three roles, so one query fetches every
            ' row where any of the three columns matches.
            Cmd.CommandText = "SELECT * " &
                                "FROM " & DBUSER_KAIBS & ".KABPRO " &
                                "WHERE BAUHERR1 = ?    OR BAUHERR2 = ?    OR BIETER = ?"
            Cmd.CommandType = CommandType.Text

            ' Three placeholders need three parameters, even though all three carry the same
            ' value.
            Cmd.Parameters.Add("BAUHERR1", OdbcType.Numeric).Value = ue_IDENT
            Cmd.Parameters.Add("BAUHERR2", OdbcType.Numeric).Value = ue_IDENT
            Cmd.Parameters.Add("BIETER", OdbcType.Numeric).Value = ue_IDENT

            daKABPRO.SelectCommand = Cmd
            daKABPRO.Fill(dtKABPRO)

            Dim DR_KABPRO As DataRow

            For Each DR_KABPRO In dtKABPRO.Rows

                ' Each role is checked on its own, because one row may hold ue_IDENT in several
                ' columns. For example, a row with BAUHERR1 = 4711 and BIETER = 4711 gets two
                ' MacheGLADRESSENVERD calls and has both columns replaced, while BAUHERR2 is left
                ' alone.
                If iBSLng(DR_KABPRO("BAUHERR1")) = ue_IDENT Then

                    MacheGLADRESSENVERD(ue_IDENT, "KABPRO", "BAUHERR1", DR_KABPRO)
                    DR_KABPRO("BAUHERR1") = IDENT_HAUPTADRESSE

                End If

                If iBSLng(DR_KABPRO("BAUHERR2")) = ue_IDENT Then

                    MacheGLADRESSENVERD(ue_IDENT, "KABPRO", "BAUHERR2", DR_KABPRO)
                    DR_KABPRO("BAUHERR2") = IDENT_HAUPTADRESSE

                End If

                If iBSLng(DR_KABPRO("BIETER")) = ue_IDENT Then

                    MacheGLADRESSENVERD(ue_IDENT, "KABPRO", "BIETER", DR_KABPRO)
                    DR_KABPRO("BIETER") = IDENT_HAUPTADRESSE

                End If

            Next

            Cmd.Dispose()

            ' When MitKABRKO is False, KABRKO is neither read nor changed, and the method
            ' continues with the next table.
            If MitKABRKO Then

                CUR_TABLE = "KABRKO"

                Cmd = New OdbcCommand

                Cmd.Connection = cnnPGM
                Cmd.CommandText = "SELECT * " &
                                    "FROM " & DBUSER_KAIBS & ".KABRKO " &
                                    "WHERE AG = ?"
                Cmd.CommandType = CommandType.Text

                Cmd.Parameters.Add("AG", OdbcType.Numeric).Value = ue_IDENT

                daKABRKO.SelectCommand = Cmd
                daKABRKO.Fill(dtKABRKO)

                Dim DR_KABRKO As DataRow

                For Each DR_KABRKO In dtKABRKO.Rows

                    MacheGLADRESSENVERD(ue_IDENT, "KABRKO", "AG", DR_KABRKO)
                    DR_KABRKO("AG") = IDENT_HAUPTADRESSE

                Next

                Cmd.Dispose()

            End If

            ' Same pattern as above for bidders in KABBIE: the table is read and re-pointed only
            ' when MitKABBIE is set.
            If MitKABBIE Then

                CUR_TABLE = "KABBIE"

                Cmd = New OdbcCommand

                Cmd.Connection = cnnPGM
                Cmd.CommandText = "SELECT * " &
                                    "FROM " & DBUSER_KAIBS & ".KABBIE " &
                                    "WHERE BIETER = ?"
                Cmd.CommandType = CommandType.Text

                Cmd.Parameters.Add("BIETER", OdbcType.Numeric).Value = ue_IDENT

                daKABBIE.SelectCommand = Cmd
                daKABBIE.Fill(dtKABBIE)

                Dim DR_KABBIE As DataRow

                For Each DR_KABBIE In dtKABBIE.Rows

                    MacheGLADRESSENVERD(ue_IDENT, "KABBIE", "BIETER", DR_KABBIE)
                    DR_KABBIE("BIETER") = IDENT_HAUPTADRESSE

                Next

                Cmd.Dispose()

            End If

            If MitKABGOZ Then

                CUR_TABLE = "KABGOZ"

                Cmd = New OdbcCommand

                Cmd.Connection = cnnPGM
                Cmd.CommandText = "SELECT * " &
                                    "FROM " & DBUSER_KAIBS & ".KABGOZ " &
                                    "WHERE SUB = ?"
                Cmd.CommandType = CommandType.Text

                Cmd.Parameters.Add("SUB", OdbcType.Numeric).Value = ue_IDENT

                daKABGOZ.SelectCommand = Cmd
                daKABGOZ.Fill(dtKABGOZ)

                Dim DR_KABGOZ As DataRow

                For Each DR_KABGOZ In dtKABGOZ.Rows

                    MacheGLADRESSENVERD(ue_IDENT, "KABGOZ", "SUB", DR_KABGOZ)
                    DR_KABGOZ("SUB") = IDENT_HAUPTADRESSE

                Next

                Cmd.Dispose()

            End If

            ' In KABKOS the reference column is IDENT rather than a role column. The steps are
            ' otherwise the same as for the other optional tables.
            If MitKABKOS Then

                CUR_TABLE = "KABKOS"

                Cmd = New OdbcCommand

                Cmd.Connection = cnnPGM
                Cmd.CommandText = "SELECT * " &
                                    "FROM " & DBUSER_KAIBS & ".KABKOS " &
                                    "WHERE IDENT = ?"
                Cmd.CommandType = CommandType.Text

                Cmd.Parameters.Add("IDENT", OdbcType.Numeric).Value = ue_IDENT

                daKABKOS.SelectCommand = Cmd
                daKABKOS.Fill(dtKABKOS)

                Dim DR_KABKOS As DataRow

                For Each DR_KABKOS In dtKABKOS.Rows

                    MacheGLADRESSENVERD(ue_IDENT, "KABKOS", "IDENT", DR_KABKOS)
                    DR_KABKOS("IDENT") = IDENT_HAUPTADRESSE

                Next

                Cmd.Dispose()

            End If

            If MitKABKTR Then

                CUR_TABLE = "KABKTR"

                Cmd = New OdbcCommand

                Cmd.Connection = cnnPGM
                Cmd.CommandText = "SELECT * " &
                                    "FROM " & DBUSER_KAIBS & ".KABKTR " &
                                    "WHERE AG = ?"
                Cmd.CommandType = CommandType.Text

                Cmd.Parameters.Add("AG", OdbcType.Numeric).Value = ue_IDENT

                daKABKTR.SelectCommand = Cmd
                daKABKTR.Fill(dtKABKTR)

                Dim DR_KABKTR As DataRow

                For Each DR_KABKTR In dtKABKTR.Rows

                    MacheGLADRESSENVERD(ue_IDENT, "KABKTR", "AG", DR_KABKTR)
                    DR_KABKTR("AG") = IDENT_HAUPTADRESSE

                Next

                Cmd.Dispose()

            End If

            If MitKABLIE Then

                CUR_TABLE = "KABLIE"

                Cmd = New OdbcCommand

                Cmd.Connection = cnnPGM
                Cmd.CommandText = "SELECT * " &
                                    "FROM " & DBUSER_KAIBS & ".KABLIE " &
                                    "WHERE LIEFERANT = ?"
                Cmd.CommandType = CommandType.Text

                Cmd.Parameters.Add("LIEFERANT", OdbcType.Numeric).Value = ue_IDENT

                daKABLIE.SelectCommand = Cmd
                daKABLIE.Fill(dtKABLIE)

                Dim DR_KABLIE As DataRow

                For Each DR_KABLIE In dtKABLIE.Rows

                    MacheGLADRESSENVERD(ue_IDENT, "KABLIE", "LIEFERANT", DR_KABLIE)
                    DR_KABLIE("LIEFERANT") = IDENT_HAUPTADRESSE

                Next

                Cmd.Dispose()

            End If

            If MitKABPRI Then

                CUR_TABLE = "KABPRI"

                Cmd = New OdbcCommand

                Cmd.Connection = cnnPGM
                Cmd.CommandText = "SELECT * " &
                                    "FROM " & DBUSER_KAIBS & ".KABPRI " &
                                    "WHERE ADRESSE = ?"
                Cmd.CommandType = CommandType.Text

                Cmd.Parameters.Add("ADRESSE", OdbcType.Numeric).Value = ue_IDENT

                daKABPRI.SelectCommand = Cmd
                daKABPRI.Fill(dtKABPRI)

                Dim DR_KABPRI As DataRow

                For Each DR_KABPRI In dtKABPRI.Rows

                    MacheGLADRESSENVERD(ue_IDENT, "KABPRI", "ADRESSE", DR_KABPRI)
                    DR_KABPRI("ADRESSE") = IDENT_HAUPTADRESSE

                Next

                Cmd.Dispose()

            End If

            If MitKABPRN Then

                CUR_TABLE = "KABPRN"

                Cmd = New OdbcCommand

                Cmd.Connection = cnnPGM
                Cmd.CommandText = "SELECT * " &
                                    "FROM " & DBUSER_KAIBS & ".KABPRN " &
                                    "WHERE ADRESSE = ?"
                Cmd.CommandType = CommandType.Text

                Cmd.Parameters.Add("ADRESSE", OdbcType.Numeric).Value = ue_IDENT

                daKABPRN.SelectCommand = Cmd
                daKABPRN.Fill(dtKABPRN)

                Dim DR_KABPRN As DataRow

                For Each DR_KABPRN In dtKABPRN.Rows

                    MacheGLADRESSENVERD(ue_IDENT, "KABPRN", "ADRESSE", DR_KABPRN)
                    DR_KABPRN("ADRESSE") = IDENT_HAUPTADRESSE

                Next

                Cmd.Dispose()

            End If

            If MitKABRAB Then

                CUR_TABLE = "KABRAB"

                Cmd = New OdbcCommand

                Cmd.Connection = cnnPGM
                Cmd.CommandText = "SELECT * " &
                                    "FROM " & DBUSER_KAIBS & ".KABRAB " &
                                    "WHERE AG = ?"
                Cmd.CommandType = CommandType.Text

                Cmd.Parameters.Add("AG", OdbcType.Numeric).Value = ue_IDENT

                daKABRAB.SelectCommand = Cmd
                daKABRAB.Fill(dtKABRAB)

                Dim DR_KABRAB As DataRow

                For Each DR_KABRAB In dtKABRAB.Rows

                    MacheGLADRESSENVERD(ue_IDENT, "KABRAB", "AG", DR_KABRAB)
                    DR_KABRAB("AG") = IDENT_HAUPTADRESSE

                Next

                Cmd.Dispose()

            End If

            ' KASGEW is not gated by a flag. A row may reference the address in any of the five
            ' SUB columns.
            CUR_TABLE = "KASGEW"

            Cmd = New OdbcCommand

            Cmd.Connection = cnnPGM
            Cmd.CommandText = "SELECT * " &
                                "FROM " & DBUSER_KAIBS & ".KASGEW " &
                                "WHERE SUB01 = ?    OR SUB02 = ?    OR SUB03 = ?    OR SUB04 = ?    OR SUB05 = ?"
            Cmd.CommandType = CommandType.Text

            Cmd.Parameters.Add("SUB01", OdbcType.Numeric).Value = ue_IDENT
            Cmd.Parameters.Add("SUB02", OdbcType.Numeric).Value = ue_IDENT
            Cmd.Parameters.Add("SUB03", OdbcType.Numeric).Value = ue_IDENT
            Cmd.Parameters.Add("SUB04", OdbcType.Numeric).Value = ue_IDENT
            Cmd.Parameters.Add("SUB05", OdbcType.Numeric).Value = ue_IDENT

            daKASGEW.SelectCommand = Cmd
            daKASGEW.Fill(dtKASGEW)

            Dim DR_KASGEW As DataRow

            For Each DR_KASGEW In dtKASGEW.Rows

                ' Builds each column name with two-digit padding: i = 3 gives "SUB03". Only the
                ' columns that match are passed to MacheGLADRESSENVERD and replaced.
                For i As Integer = 1 To 5

                    If iBSLng(DR_KASGEW("SUB" & i.ToString("00"))) = ue_IDENT Then

                        MacheGLADRESSENVERD(ue_IDENT, "KASGEW", "SUB" & i.ToString("00"), DR_KASGEW)
                        DR_KASGEW("SUB" & i.ToString("00")) = IDENT_HAUPTADRESSE

                    End If

                Next

            Next

            Return True

        Catch ex As Exception

            ' Names the table recorded in CUR_TABLE, for example "Fehler bei Tabelle KABLIE",
            ' before the general error handling.
            MessageBox.Show("Fehler bei Tabelle " & CUR_TABLE, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Dim ST As New StackTrace

            Dim BS_Fehler As New Fehlermeldung(ST, ex, False, "")

            Return False

        Finally

            If Not Cmd Is Nothing Then

                Cmd.Dispose()

            End If

        End Try

    End Function

    ''' <summary>
    ''' Copies the GLADAP rows of ue_IDENT into dtGLADAP as new rows that belong to the main
    ''' address. The source rows are not changed, so this adds rows rather than moving them.
    ''' </summary>
    Private Function KopiereAnsprechpartner(ByVal ue_IDENT As Long) As Boolean

        Dim Cmd As OdbcCommand = Nothing

        ' A separate table keeps the source rows out of dtGLADAP, so only the copies appear there.
        Dim DT_Temp As New DataTable

        Dim ZeileNum As Integer

        Try

            Cmd = New OdbcCommand

            Cmd.Connection = cnnPGM
            Cmd.CommandText = "SELECT * FROM GLADAP " &
                              "WHERE IDENT = ?"

            Cmd.CommandType = CommandType.Text

            Cmd.Parameters.Add("IDENT", OdbcType.Numeric).Value = ue_IDENT

            daGLADAP.SelectCommand = Cmd

            ' Fill goes into DT_Temp while daGLADAP keeps this command as its SelectCommand
            ' afterwards.
            daGLADAP.Fill(DT_Temp)

            For ZeileNum = 0 To DT_Temp.Rows.Count - 1

                Dim DR_TO As DataRow

                DR_TO = dtGLADAP.NewRow

                ' The loop runs over the target table's columns and reads the source by the same
                ' names. A target column that DT_Temp lacks makes the indexer throw, which ends in
                ' the Catch with the copies added so far still in dtGLADAP.
                For Each DC_FROM As DataColumn In dtGLADAP.Columns

                    ' ToUpper makes the match on IDENT and LFDNR independent of how the column
                    ' name is cased.
                    Select Case DC_FROM.ColumnName.ToUpper
                        Case "IDENT"
                            DR_TO("IDENT") = IDENT_HAUPTADRESSE

                        Case "LFDNR"
                            ' The counter is raised before it is used, so each copy gets a number
                            ' above the current maximum. With GLADAP_LFDNR_MAX at 7 and two source
                            ' rows, the copies get 8 and 9 and the counter ends at 9, which
                            ' carries over into later calls.
                            GLADAP_LFDNR_MAX += 1

                            DR_TO("LFDNR") = GLADAP_LFDNR_MAX

                        Case Else
                            ' Every other column is copied value for value, DBNull included.
                            DR_TO(DC_FROM.ColumnName) = DT_Temp.Rows(ZeileNum)(DC_FROM.ColumnName)

                    End Select

                Next DC_FROM

                ' The copy is added as a new row of dtGLADAP, while DT_Temp goes out of scope when
                ' the method ends.
                dtGLADAP.Rows.Add(DR_TO)

            Next ZeileNum

            Return True

        Catch ex As Exception

            Dim ST As New StackTrace
            Dim BS_Fehler As New Fehlermeldung(ST, ex, False, "")

            Return False

        Finally

            If Not Cmd Is Nothing Then

                Cmd.Dispose()

            End If

        End Try

    End Function

    ''' <summary>
    ''' Copies the GLBESCHEINIGUNG rows of ue_IDENT into dtGLBESCHEINIGUNG under the main address,
    ''' in the same way as KopiereAnsprechpartner.
    ''' </summary>
    Private Function KopiereBescheinigungen(ByVal ue_IDENT As Long) As Boolean

        Dim Cmd As OdbcCommand = Nothing

        Dim DT_Temp As New DataTable

        Dim ZeileNum As Integer

        Try

            Cmd = New OdbcCommand

            Cmd.Connection = cnnPGM
            Cmd.CommandText = "SELECT * FROM GLBESCHEINIGUNG " &
                              "WHERE IDENT = ?"

            Cmd.CommandType = CommandType.Text

            Cmd.Parameters.Add("IDENT", OdbcType.Numeric).Value = ue_IDENT

            daGLBESCHEINIGUNG.SelectCommand = Cmd

            ' The source rows land in the private DT_Temp, so dtGLBESCHEINIGUNG receives only the
            ' renumbered copies.
            daGLBESCHEINIGUNG.Fill(DT_Temp)

            For ZeileNum = 0 To DT_Temp.Rows.Count - 1

                Dim DR_TO As DataRow

                DR_TO = dtGLBESCHEINIGUNG.NewRow

                For Each DC_FROM As DataColumn In dtGLBESCHEINIGUNG.Columns

                    Select Case DC_FROM.ColumnName.ToUpper
                        Case "IDENT"
                            DR_TO("IDENT") = IDENT_HAUPTADRESSE

                        Case "LFDNR"
                            ' GLBESCHEINIGUNG_LFDNR_MAX is shared state. Each copy raises it by
                            ' one, so numbers keep rising across calls and never repeat within
                            ' this form's counter.
                            GLBESCHEINIGUNG_LFDNR_MAX += 1

                            DR_TO("LFDNR") = GLBESCHEINIGUNG_LFDNR_MAX

                        Case Else
                            ' Column values other than IDENT and LFDNR are taken unchanged from
                            ' the source row at the same position in DT_Temp.
                            DR_TO(DC_FROM.ColumnName) = DT_Temp.Rows(ZeileNum)(DC_FROM.ColumnName)

                    End Select

                Next DC_FROM

                dtGLBESCHEINIGUNG.Rows.Add(DR_TO)

            Next ZeileNum

            Return True

        Catch ex As Exception

            Dim ST As New StackTrace
            Dim BS_Fehler As New Fehlermeldung(ST, ex, False, "")

            Return False

        Finally

            If Not Cmd Is Nothing Then

                Cmd.Dispose()

            End If

        End Try

    End Function

    ''' <summary>
    ''' Copies the GLFREISTELLUNG rows of ue_IDENT into dtGLFREISTELLUNG under the main address,
    ''' with LFDNR numbered from GLFREISTELLUNG_LFDNR_MAX.
    ''' </summary>
    Private Function KopiereFreistellungen(ByVal ue_IDENT As Long) As Boolean

        Dim Cmd As OdbcCommand = Nothing

        Dim DT_Temp As New DataTable

        Dim ZeileNum As Integer

        Try

            Cmd = New OdbcCommand

            Cmd.Connection = cnnPGM
            Cmd.CommandText = "SELECT * FROM GLFREISTELLUNG " &
                              "WHERE IDENT = ?"

            Cmd.CommandType = CommandType.Text

            Cmd.Parameters.Add("IDENT", OdbcType.Numeric).Value = ue_IDENT

            daGLFREISTELLUNG.SelectCommand = Cmd

            daGLFREISTELLUNG.Fill(DT_Temp)

            ' With no source rows the loop runs zero times, and the method returns True without
            ' adding anything.
            For ZeileNum = 0 To DT_Temp.Rows.Count - 1

                Dim DR_TO As DataRow

                DR_TO = dtGLFREISTELLUNG.NewRow

                For Each DC_FROM As DataColumn In dtGLFREISTELLUNG.Columns

                    Select Case DC_FROM.ColumnName.ToUpper
                        Case "IDENT"
                            DR_TO("IDENT") = IDENT_HAUPTADRESSE

                        Case "LFDNR"
                            ' For example, a counter at 0 and three source rows give the LFDNR
                            ' values 1, 2 and 3, and the counter ends at 3.
                            GLFREISTELLUNG_LFDNR_MAX += 1

                            DR_TO("LFDNR") = GLFREISTELLUNG_LFDNR_MAX

                        Case Else
                            DR_TO(DC_FROM.ColumnName) = DT_Temp.Rows(ZeileNum)(DC_FROM.ColumnName)

                    End Select

                Next DC_FROM

                dtGLFREISTELLUNG.Rows.Add(DR_TO)

            Next ZeileNum

            ' True means every source row was copied. On an exception the rows added before it
            ' remain in dtGLFREISTELLUNG.
            Return True

        Catch ex As Exception

            Dim ST As New StackTrace
            Dim BS_Fehler As New Fehlermeldung(ST, ex, False, "")

            Return False

        Finally

            If Not Cmd Is Nothing Then

                Cmd.Dispose()

            End If

        End Try

    End Function

End Class
