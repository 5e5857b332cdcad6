' Copies KASULV rows from a source company to a target company, and lists ADPROTO log entries,
' writing the results into a shared dtPROTO table that PPANZ displays. Both loaders first fill
' their adapter from a FIRMA = -1 query so an OdbcCommandBuilder can derive insert, update and
' delete commands, then refill it with the real parameterized query. L_KASULV reads the rows of
' the QFIRMA company, clones each one with the ZFIRMA number and writes it back one row at a time,
' adding a dtPROTO line for each row. It relies on dtPROTO, drPROTO and AnzFeh already being in
' place, and dtPROTO is created in L_ADPROTO. The QFIRMA and ZFIRMA handlers color the active
' field, convert its value on leave and move focus with the arrow and Enter keys.
Imports GL

Partial Friend Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_KASULV()
        iBS_SetStatusText("KASULV...")
        Me.Refresh()

        Dim cmdREAD As New System.Data.Odbc.OdbcCommand()

        cmdREAD.Parameters.Clear()

        Try
            cmdREAD.Connection = cnnPGMKAIBS
            ' Only the column layout is needed here: filling with FIRMA = -1 gives dtKASULV its
            ' schema and gives the command builder a SELECT to derive commands from. Any rows this
            ' returns are replaced by the reload below.
            cmdREAD.CommandText = "SELECT * FROM KASULV" & " WHERE FIRMA = -1"
            cmdREAD.CommandType = CommandType.Text
            daKASULV.SelectCommand = cmdREAD
            dtKASULV = New DataTable
            daKASULV.Fill(dtKASULV)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally

        End Try

        Try
            ' The builder reads the adapter's current SelectCommand, so it must run after the
            ' schema fill. Passing True names the generated parameters after the columns.
            cbKASULV = New System.Data.Odbc.OdbcCommandBuilder(daKASULV)
            daKASULV.InsertCommand = cbKASULV.GetInsertCommand(True)
            daKASULV.UpdateCommand = cbKASULV.GetUpdateCommand(True)
            daKASULV.DeleteCommand = cbKASULV.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally

        End Try

        Try
            cmdREAD.Parameters.Clear()
            cmdREAD.Connection = cnnPGMKAIBS
            cmdREAD.CommandText = "SELECT * FROM KASULV" &
                                   " WHERE FIRMA = ?" &
                                  " ORDER BY VERFAHREN, NUMMER"
            ' The source company comes from QFIRMA. For example, QFIRMA 10 selects every KASULV
            ' row with FIRMA 10, ordered by VERFAHREN then NUMMER, which is also the order of the
            ' log lines written below.
            cmdREAD.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = iBSInt(QFIRMA.Value)
            cmdREAD.CommandType = CommandType.Text
            daKASULV.SelectCommand = cmdREAD
            dtKASULV.Clear()
            dtKASULV = New DataTable
            daKASULV.Fill(dtKASULV)

            ' With no source rows nothing is copied: a single dtPROTO line with MAR False reports
            ' the missing company and the method ends.
            If dtKASULV.Rows.Count = 0 Then
                drPROTO = dtPROTO.NewRow
                drPROTO.Item("MAR") = False
                drPROTO.Item("BEZ") = "KASULV mit der Firmennummer: '" & iBSInt(QFIRMA.Value) & "' nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If cmdREAD IsNot Nothing Then cmdREAD.Dispose()

        End Try

        Dim i As Integer

        ' The upper bound is evaluated once when the loop starts, so copies appended below are not
        ' visited. With 3 source rows, i runs 0 to 2 and rows 3 to 5 are the new ones.
        For i = 0 To dtKASULV.Rows.Count - 1
            Dim dr As DataRow
            Dim drNEU As DataRow
            dr = dtKASULV.Rows(i)
            drNEU = dtKASULV.NewRow()

            ' Every column, including FIRMA and any key columns, is copied by name. Only FIRMA is
            ' overwritten afterwards, so the copy differs from its source in the company number
            ' alone.
            For Each dc As DataColumn In dtKASULV.Columns
                drNEU(dc.ColumnName) = dr(dc.ColumnName)
            Next

            Try
                drNEU.Item("FIRMA") = iBSInt(ZFIRMA.Value)
                dtKASULV.Rows.Add(drNEU)

                Try
                    ' Update sends every pending change in dtKASULV, which at this point is just
                    ' the one Added row. Each copy is therefore inserted on its own, and a failure
                    ' affects only that row. The log text reads VERFAHREN and NUMMER from source
                    ' row i.
                    daKASULV.Update(dtKASULV)

                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("MAR") = False
                    drPROTO.Item("BEZ") = "KASULV [" &
                                           dtKASULV.Rows(i)("VERFAHREN") &
                                           "/" &
                                           dtKASULV.Rows(i)("NUMMER") &
                                           "] mit der Firmennummer: '" &
                                           iBSInt(ZFIRMA.Value) &
                                           "' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    ' AnzFeh is incremented only when the insert succeeded.
                    AnzFeh = AnzFeh + 1

                Catch ex1 As Exception
                    ' A failed row would stay in the Added state and be sent again by the next
                    ' iteration's Update, so it is removed before the failure is logged.
                    dtKASULV.Rows.Remove(drNEU)

                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("MAR") = False
                    drPROTO.Item("BEZ") = "KASULV [" &
                                        dtKASULV.Rows(i)("VERFAHREN") &
                                        "/" &
                                        dtKASULV.Rows(i)("NUMMER") &
                                        "] mit der Firmennummer: '" &
                                        iBSInt(ZFIRMA.Value) &
                                        "' wurde 'nicht' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)


                End Try

            Catch ex As Exception

            Finally

            End Try
        Next
    End Sub
    Private Sub QFIRMA_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QFIRMA.Enter
        QFIRMA.Appearance.ForeColor = FARBE_AKT_V
        QFIRMA.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Firmennummer der Quellfirma.")
        Me.Refresh()
    End Sub
    Private Sub QFIRMA_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles QFIRMA.KeyDown
        ' Key codes are compared as numbers. Up goes back to B_STAMM, Down and Enter move on to
        ' ZFIRMA, code 127 triggers F7, and the other listed keys just end the handler without
        ' further action.
        Select Case e.KeyValue
            Case 38 'Up
                B_STAMM.Focus()
                Exit Sub
            Case 40 'Down
                ZFIRMA.Focus()
                Exit Sub
            Case 39 'Right
                Exit Sub
            Case 37 'Left
                Exit Sub
            Case 34 'PageDown      
                Exit Sub
            Case 36 'Home
                Exit Sub
            Case 13 'Enter
                ZFIRMA.Focus()
                Exit Sub
            Case 127 'Entf
                F7.PerformClick()
                Exit Sub
            Case 35 'Ende
                Exit Sub

        End Select
    End Sub
    Private Sub QFIRMA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QFIRMA.Leave
        ' The value is replaced by iBSInt of itself, the same conversion L_KASULV applies when it
        ' builds its query parameter. The colors return to the display pair after the active pair
        ' set in QFIRMA_Enter.
        QFIRMA.Value = iBSInt(QFIRMA.Value)
        QFIRMA.Appearance.ForeColor = FARBE_ANZ_V
        QFIRMA.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub ZFIRMA_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZFIRMA.Enter
        ZFIRMA.Appearance.ForeColor = FARBE_AKT_V
        ZFIRMA.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Firmennummer der Zielfirma.")
        Me.Refresh()
    End Sub
    Private Sub ZFIRMA_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZFIRMA.KeyDown
        ' Mirrors QFIRMA_KeyDown one step further along: Up returns to QFIRMA, while Down and
        ' Enter go to B_STAMM, closing the QFIRMA, ZFIRMA, B_STAMM cycle.
        Select Case e.KeyValue
            Case 38 'Up
                QFIRMA.Focus()
                Exit Sub
            Case 40 'Down
                B_STAMM.Focus()
                Exit Sub
            Case 39 'Right
                Exit Sub
            Case 37 'Left
                Exit Sub
            Case 34 'PageDown      
                Exit Sub
            Case 36 'Home
                Exit Sub
            Case 13 'Enter
                B_STAMM.Focus()
                Exit Sub
            Case 127 'Entf
                F7.PerformClick()
                Exit Sub
            Case 35 'Ende
                Exit Sub

        End Select
    End Sub
    Private Sub ZFIRMA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZFIRMA.Leave
        ' Same conversion as QFIRMA_Leave. L_KASULV uses iBSInt of ZFIRMA as the FIRMA of every
        ' copied row.
        ZFIRMA.Value = iBSInt(ZFIRMA.Value)
        ZFIRMA.Appearance.ForeColor = FARBE_ANZ_V
        ZFIRMA.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub B_ADPROTO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ADPROTO.Click
        L_ADPROTO()
    End Sub
    Private Sub L_ADPROTO()
        ' PrüfArt is set to ADPROTO before any loading starts.
        PrüfArt = "ADPROTO"

        iBS_SetStatusText("Initialisieren ADPROTO aktiv...")
        Me.Refresh()

        Cursor.Current = Cursors.WaitCursor

        Dim cmdREAD As New System.Data.Odbc.OdbcCommand()
        cmdREAD.Parameters.Clear()

        Try
            cmdREAD.Connection = cnnPGMDBIBS
            ' As in L_KASULV, the FIRMA = -1 fill only provides the schema for the command builder
            ' that follows.
            cmdREAD.CommandText = "SELECT * FROM ADPROTO" & " WHERE FIRMA = -1"
            cmdREAD.CommandType = CommandType.Text
            daADPROTO.SelectCommand = cmdREAD
            dtADPROTO = New DataTable
            daADPROTO.Fill(dtADPROTO)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally

        End Try

        Try
            cbADPROTO = New System.Data.Odbc.OdbcCommandBuilder(daADPROTO)
            daADPROTO.InsertCommand = cbADPROTO.GetInsertCommand(True)
            daADPROTO.UpdateCommand = cbADPROTO.GetUpdateCommand(True)
            daADPROTO.DeleteCommand = cbADPROTO.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally

        End Try

        iBS_SetStatusText("Einlesen ADPROTO aktiv...")
        Me.Refresh()

        ' A separate command holds the real query. It becomes the adapter's SelectCommand, and a
        ' fresh dtADPROTO replaces the schema-only table.
        Dim cmdADPROTO As New System.Data.Odbc.OdbcCommand()

        Try
            cmdADPROTO.Parameters.Clear()
            cmdADPROTO.Connection = cnnPGMDBIBS
            cmdADPROTO.CommandText = "SELECT * FROM ADPROTO" &
                                     " WHERE FIRMA = ?" &
                                     " AND VERFAHREN = ?" &
                                     " ORDER BY DATZEIT DESC"
            ' Only entries for the company in AppVar.FIRMA with VERFAHREN KA are read, newest
            ' DATZEIT first, so dtPROTO lists the latest entries at the top.
            cmdADPROTO.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = AppVar.FIRMA
            cmdADPROTO.Parameters.Add("VERFAHREN", System.Data.Odbc.OdbcType.Char).Value = "KA"
            cmdADPROTO.CommandType = CommandType.Text
            daADPROTO.SelectCommand = cmdADPROTO
            dtADPROTO = New DataTable
            daADPROTO.Fill(dtADPROTO)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New GL.Fehlermeldung(st, ex)
            Exit Sub
        End Try

        ' L_PB_ANZ gets the row count before the loop, so one UPB.PerformStep per row advances the
        ' bar. L_PB_ANZ with AUS and 0 ends it after the loop.
        L_PB_ANZ("EIN", dtADPROTO.Rows.Count)

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' dtPROTO is rebuilt on every run, dropping lines from earlier runs. Its columns are what
        ' PPANZ shows once it is bound below.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("MAR", GetType(Boolean))
        dtPROTO.Columns.Add("BEN", GetType(String))
        dtPROTO.Columns.Add("TAB", GetType(String))
        dtPROTO.Columns.Add("DAT", GetType(Date))
        dtPROTO.Columns.Add("LNR", GetType(Integer))
        dtPROTO.Columns.Add("KOM", GetType(String))

        AnzFeh = 0

        Dim strDATA As String = ""

        For i As Integer = 0 To dtADPROTO.Rows.Count - 1
            UPB.PerformStep()
            iBS_SetStatusText(i + 1 & ": " & iBSStr(dtADPROTO.Rows(i)("BENUTZER")).Trim & " · " & iBSDate(dtADPROTO.Rows(i)("DATZEIT").Date))
            Me.Refresh()

            drPROTO = dtPROTO.NewRow
            drPROTO.Item("MAR") = False
            drPROTO.Item("BEN") = iBSStr(dtADPROTO.Rows(i)("BENUTZER")).Trim
            drPROTO.Item("DAT") = dtADPROTO.Rows(i)("DATZEIT")
            drPROTO.Item("TAB") = iBSStr(dtADPROTO.Rows(i)("TABNAME")).Trim
            drPROTO.Item("LNR") = iBSInt(dtADPROTO.Rows(i)("LFDNR"))
            ' GetItemID extracts the BEZ entry from the DATEN text, and the trimmed result becomes
            ' the KOM column.
            strDATA = dtADPROTO.Rows(i)("DATEN")
            drPROTO.Item("KOM") = iBSStr(GetItemID(strDATA, "BEZ")).Trim
            dtPROTO.Rows.Add(drPROTO)

            ' Here AnzFeh simply counts the rows read, and that count feeds the message shown by
            ' ASK.
            AnzFeh = AnzFeh + 1
        Next

        Cursor.Current = System.Windows.Forms.Cursors.Arrow

        L_PB_ANZ("AUS", 0)

        iBS_SetStatusText("")
        Me.Refresh()

        PPANZ.DataSource = dtPROTO

        ' ASKText is assembled from keyed entries: T0 carries the message, T1 to T5 and B1 to B5
        ' are left empty, B0 is set to OK and BI to !. DollarStatus is reset to 0 before ASK is
        ' called.
        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & AnzFeh & "' Protokollsätze gelesen.")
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

        PutItemID(ASKText, "BI", "!")

        DollarStatus = 0

        ASK()

        ' F12 is enabled only after the listing has been read and ASK has returned.
        F12.Enabled = True
    End Sub
    Private Sub B_PROJEKT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_PROJEKT.Click
        L_PROJEKT()
    End Sub
End Class
