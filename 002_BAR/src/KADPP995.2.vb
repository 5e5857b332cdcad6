' Finds address records that no checked table refers to. L_ADRESSEN loads every address, asks the
' user to confirm, then passes each address ident through a chain of lookup methods such as
' L_KABPRO and L_KABRKO. Those methods report back only through the shared DollarStatus field: -1
' means no reference was found. Addresses that pass the whole chain are written to a protocol
' table, which is shown in the PPANZ grid with a summary dialog.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub B_ADRESSEN_Click(sender As Object, e As EventArgs) Handles B_ADRESSEN.Click

        L_ADRESSEN()

    End Sub

    ''' <summary>
    ''' Runs the whole check. Nothing is deleted here: it only fills dtPROTO, binds it to PPANZ and
    ''' enables F12.
    ''' </summary>
    Private Sub L_ADRESSEN()

        PrüfArt = "Adressen"

        iBS_SetStatusText("Einlesen aller Adressen/Anschriften aktiv...")
        ' Refreshes the form so the status text is painted before the blocking database load.
        Me.Refresh()

        Cursor.Current = Cursors.WaitCursor

        Dim cmdDB As New OdbcCommand
        Try

            cmdDB.Parameters.Clear()

            cmdDB.Connection = cnnPGMDBIBS

            ' Orders by NAME1, so the progress status texts and the protocol rows follow name
            ' order.
            cmdDB.CommandText = "SELECT * FROM GLADRES ORDER BY NAME1"

            cmdDB.CommandType = CommandType.Text

            daGLADRES.SelectCommand = cmdDB
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim a As New Fehlermeldung(st, ex)
            ' On a failed load the error goes to Fehlermeldung and the check stops before any
            ' dialog. The Finally block still disposes the command.
            Exit Sub
        Finally

            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If

        End Try

        ASKText = ""
        PutItemID(ASKText, "T0", "Prüfen der '" & dtGLADRES.Rows.Count & "' vorhandenen Anschriften/Adressen, die in der Bauauftragsrechnung")
        PutItemID(ASKText, "T1", "verwendet werden.")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "Achtung: Es erfolgt keine Prüfung, ob ggf. diese Adressen in der Buchhaltung... Verwendung finden!")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")

        ' DollarStatus is reset before ASK, so the value tested afterwards comes from this dialog
        ' and not from an earlier lookup.
        DollarStatus = 0

        ASK()

        ' Any value above 1 ends the check, with only the status text cleared. Nothing is scanned
        ' and F12 stays as it was.
        If DollarStatus > 1 Then

            iBS_SetStatusText("")
            Me.Refresh()

        Else

            ' L_PB_ANZ is called with the row count here and with "AUS", 0 after the loop.
            ' UPB.PerformStep then advances once per address.
            L_PB_ANZ("EIN", dtGLADRES.Rows.Count)

            Cursor.Current = Cursors.WaitCursor

            ' Rebuilt on every run. MAR starts False for each row, and KEY holds the address IDENT
            ' as text.
            dtPROTO = New DataTable("PROTO")
            dtPROTO.Columns.Add("MAR", GetType(Boolean))
            dtPROTO.Columns.Add("BEZ", GetType(String))
            dtPROTO.Columns.Add("TYP", GetType(String))
            dtPROTO.Columns.Add("KEY", GetType(String))
            dtPROTO.Columns.Add("KOM", GetType(String))

            AnzFeh = 0
            AnzGes = dtGLADRES.Rows.Count

            For i = 0 To dtGLADRES.Rows.Count - 1

                UPB.PerformStep()
                iBS_SetStatusText(iBSInt(dtGLADRES.Rows(i).Item("IDENT")) & " · " & iBSStr(dtGLADRES.Rows(i).Item("NAME1")).Trim)
                Me.Refresh()

                ' Each lookup resets DollarStatus to 0 and sets it to -1 only when its query
                ' returns no rows. The next lookup runs only on -1. The first table that
                ' references the ident, or a query that throws, therefore stops the chain, and the
                ' address is not logged.
                L_KABPRO(iBSInt(dtGLADRES.Rows(i).Item("IDENT")))

                If DollarStatus = -1 Then

                    L_KABRKO(iBSInt(dtGLADRES.Rows(i).Item("IDENT")))

                    If DollarStatus = -1 Then

                        L_KABBIE(iBSInt(dtGLADRES.Rows(i).Item("IDENT")))

                        If DollarStatus = -1 Then

                            L_KABGOZ(iBSInt(dtGLADRES.Rows(i).Item("IDENT")))

                            If DollarStatus = -1 Then
                                If DollarStatus = -1 Then

                                    L_KABKTR(iBSInt(dtGLADRES.Rows(i).Item("IDENT")))

                                    If DollarStatus = -1 Then

                                        L_KABLIE(iBSInt(dtGLADRES.Rows(i).Item("IDENT")))

                                        If DollarStatus = -1 Then

                                            L_KABPRI(iBSInt(dtGLADRES.Rows(i).Item("IDENT")))

                                            If DollarStatus = -1 Then

                                                L_KABRAB(iBSInt(dtGLADRES.Rows(i).Item("IDENT")))

                                                If DollarStatus = -1 Then

                                                    L_KASGEW(iBSInt(dtGLADRES.Rows(i).Item("IDENT")))

                                                    If DollarStatus = -1 Then
                                                        ' Reached only when every lookup in the chain left
                                                        ' DollarStatus at -1, meaning the address is
                                                        ' referenced nowhere that was checked.
                                                        drPROTO = dtPROTO.NewRow
                                                        drPROTO.Item("MAR") = False
                                                        drPROTO.Item("BEZ") = iBSStr(dtGLADRES.Rows(i).Item("NAME1")).Trim & " · " & iBSInt(dtGLADRES.Rows(i).Item("IDENT"))
                                                        drPROTO.Item("TYP") = "GLADRES"
                                                        drPROTO.Item("KEY") = iBSStr(dtGLADRES.Rows(i).Item("IDENT")).Trim
                                                        dtPROTO.Rows.Add(drPROTO)
                                                        AnzFeh += 1
                                                    End If

                                                End If

                                            End If

                                        End If

                                    End If

                                End If

                            End If

                        End If

                    End If

                End If

            Next

            Cursor.Current = Cursors.Arrow

            L_PB_ANZ("AUS", 0)

            iBS_SetStatusText("")
            Me.Refresh()

            PPANZ.DataSource = dtPROTO

            ASKText = ""
            ' Worked example: 120 addresses with 15 unreferenced gives AnzFeh 15, and the active
            ' count on T3 is 120 - 15 = 105.
            PutItemID(ASKText, "T0", "Es wurden '" & AnzFeh & "' [momentan] nicht benötigte Anschriften/Adressen gefunden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Anzahl aller Adressen: " & AnzGes)
            PutItemID(ASKText, "T3", "Anzahl aller aktiven Adressen: " & AnzGes - AnzFeh)
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")

            DollarStatus = 0

            ASK()

            ' Enabled only after a full scan, so F12 acts on a protocol that has just been built.
            F12.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Sets DollarStatus to -1 when no KABPRO row has the ident as BAUHERR1, BAUHERR2 or BIETER.
    ''' Otherwise it is left at 0. dtKABPRO keeps the matching rows for later use.
    ''' </summary>
    Public Sub L_KABPRO(_ident As Integer)

        DollarStatus = 0

        Dim cmdDB As New OdbcCommand
        Try

            cmdDB.Parameters.Clear()

            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT BAUHERR1," &
                                       "BAUHERR2," &
                                       "BIETER " &
                                "FROM KABPRO " &
                                "WHERE BAUHERR1 = ? OR " &
                                      "BAUHERR2 = ? OR " &
                                      "BIETER = ?"


            ' ODBC binds "?" markers by position, not by name, so the three parameters must stay
            ' in the order of the WHERE clause. Each one carries the same ident.
            cmdDB.Parameters.Add("BAUHERR1", OdbcType.Int).Value = _ident
            cmdDB.Parameters.Add("BAUHERR2", OdbcType.Int).Value = _ident
            cmdDB.Parameters.Add("BIETER", OdbcType.Int).Value = _ident

            cmdDB.CommandType = CommandType.Text

            daKABPRO.SelectCommand = cmdDB
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim a As New Fehlermeldung(st, ex)
            ' Leaving here keeps DollarStatus at 0, so a failed query counts as "referenced" and
            ' the address is kept out of the protocol.
            Exit Sub
        Finally

            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If

        End Try

        ' Any match means the address is in use, so the method returns with DollarStatus still 0.
        If dtKABPRO.Rows.Count > 0 Then
            Exit Sub
        End If

        DollarStatus = -1

    End Sub

    ''' <summary>
    ''' Same pattern as L_KABPRO, with one positional parameter against the AG column of KABRKO. The
    ''' rows found stay in dtKABRKO.
    ''' </summary>
    Public Sub L_KABRKO(_ident As Integer)

        DollarStatus = 0

        Dim cmdDB As New OdbcCommand
        Try

            cmdDB.Parameters.Clear()

            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT AG " &
                                "FROM KABRKO " &
                                "WHERE AG = ?"


            cmdDB.Parameters.Add("AG", OdbcType.Int).Value = _ident

            cmdDB.CommandType = CommandType.Text

            daKABRKO.SelectCommand = cmdDB
            dtKABRKO = New DataTable
            daKABRKO.Fill(dtKABRKO)

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim a As New Fehlermeldung(st, ex)
            Exit Sub
        Finally

            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If

        End Try

        ' One or more rows leave DollarStatus at 0, which stops the caller's chain for this ident.
        ' No rows set -1 and let the chain continue.
        If dtKABRKO.Rows.Count > 0 Then
            Exit Sub
        End If

        DollarStatus = -1

    End Sub

End Class
