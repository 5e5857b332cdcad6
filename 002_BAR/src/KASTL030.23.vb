' Reads wage entries from KASLON and wage groups from KASGEW over the shared ODBC connection and
' binds them to LOANZ in one of three ways: grouped by wage group, as a flat list, or as a one- or
' two-level tree built by cutting each wage number into fixed-length segments. L_LO_GRU and
' L_LO_EIN refill the shared table dtKASLON_ALL and record its row count in lozae, hiding LOANZ
' when it is 0. The tree methods only read dtKASLON_ALL, so one of those loaders must have run
' first. When a tree cannot be built, the tree methods rebuild and bind the flat list through
' L_LO_EIN after clearing lotre. L_LO_EIN checks lotre to decide whether to bind its table.
Imports System.Data.Odbc
Imports GL
Imports GL.GLModule
Imports GL.UFModule

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_LO_GRU()
        iBS_SetStatusText("Einlesen Lohngruppen aktiv...")
        Refresh()
        ' Set before any query, so logru stays True even when the method returns early below.
        logru = True
        Dim gr_nr, gr_tx, lo_nr, lo_tx, lo_me As String
        Dim gl_tx As String
        ' creating a DataSet
        Dim myDataSet As New DataSet()
        ' creating DataTables
        Dim myGruTable As New DataTable()
        Dim myTlTable As New DataTable()

        ' The parent table has one row per wage group, keyed by GNR, and also holds the extra "0"
        ' row added after the query.
        myGruTable.TableName = "GRU"
        myGruTable.Columns.Add("GNR", GetType(String))
        myGruTable.Columns.Add("BEZ", GetType(String))

        myDataSet.Tables.Add(myGruTable)

        ' The child table has one row per wage entry, and GNR links the row to its group.
        myTlTable.TableName = "TL"
        myTlTable.Columns.Add("GNR", GetType(String))
        myTlTable.Columns.Add("TNR", GetType(String))
        myTlTable.Columns.Add("BEZ", GetType(String))
        myTlTable.Columns.Add("DIM", GetType(String))

        myDataSet.Tables.Add(myTlTable)

        Dim INS1Command As New OdbcCommand
        INS1Command.Parameters.Clear()
        Try
            INS1Command.Connection = cnnPGMKAIBS
            ' Rows with TYP "L" are the wage groups. NUMMER is sent as a Char parameter, so the
            ' filter against "0" compares text.
            INS1Command.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? ORDER BY NUMMER"
            INS1Command.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            INS1Command.Parameters.Add("TYP", OdbcType.Char).Value = "L"
            INS1Command.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            INS1Command.CommandType = CommandType.Text
            daKASGEW.SelectCommand = INS1Command
            ' A fresh table on each call keeps rows from an earlier call out of the result.
            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)
            ' With no groups the user gets the message, lozae is set to 0 and LOANZ is hidden, and
            ' the wage query never runs.
            If dtKASGEW.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Lohngruppen vorhanden!")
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
                ASK()
                lozae = 0
                LOANZ.Hide()
                Return
            End If
        Catch ee As Exception
            ' Query errors go to Fehlermeldung and the method stops. The Finally block still
            ' disposes the command.
            Dim st As New StackTrace()
            Dim ef As New Fehlermeldung(st, ee, False, "")
            Return
        Finally
            If Not INS1Command Is Nothing Then
                INS1Command.Dispose()
            End If
        End Try
        ' The "0" parent receives every wage entry whose GRUPPE is empty (see the check further
        ' down), so those entries still have a parent row for the relation.
        myGruTable.Rows.Add("0", "Ohne Gruppe")
        For i = 0 To dtKASGEW.Rows.Count - 1
            gr_nr = iBSStr(dtKASGEW.Rows(i)("NUMMER")).Trim
            gr_tx = iBSStr(dtKASGEW.Rows(i)("BEZ1")).Trim
            ' The display text is number and description joined by a space; for example, NUMMER
            ' "12" with BEZ1 "A" gives "12 A".
            gl_tx = gr_nr & " " & gr_tx
            myGruTable.Rows.Add(gr_nr, gl_tx)
        Next i

        Dim INS5Command As New OdbcCommand
        INS5Command.Parameters.Clear()
        Try
            INS5Command.Connection = cnnPGMKAIBS
            ' Sorting by GRUPPE, then BEZ, lists each group's entries together and alphabetically.
            INS5Command.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY GRUPPE ASC, BEZ ASC"
            INS5Command.Parameters.Add("FIRMA", OdbcType.Int).Value = LO_FIRMA
            INS5Command.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_lo
            INS5Command.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            INS5Command.CommandType = CommandType.Text
            daKASLON_ALL.SelectCommand = INS5Command
            dtKASLON_ALL = New DataTable
            dtKASLON_ALL.Clear()
            daKASLON_ALL.Fill(dtKASLON_ALL)
            If dtKASLON_ALL.Rows.Count = 0 Then
                lozae = 0
                LOANZ.Hide()
                Return
            End If
            ' lozae holds the number of wage entries read.
            lozae = dtKASLON_ALL.Rows.Count
            For i = 0 To dtKASLON_ALL.Rows.Count - 1
                gr_nr = iBSStr(dtKASLON_ALL.Rows(i)("GRUPPE")).Trim
                lo_nr = iBSStr(dtKASLON_ALL.Rows(i)("NUMMER")).Trim
                lo_tx = iBSStr(dtKASLON_ALL.Rows(i)("BEZ")).Trim
                lo_me = iBSStr(dtKASLON_ALL.Rows(i)("ME")).Trim
                gl_tx = lo_nr & " " & lo_tx
                ' A blank group number is mapped to the "0" parent row.
                If gr_nr = "" Then
                    myTlTable.Rows.Add("0", lo_nr, gl_tx, lo_me)
                Else
                    myTlTable.Rows.Add(gr_nr, lo_nr, gl_tx, lo_me)
                End If
            Next i

        Catch ee As Exception
            Dim st As New StackTrace()
            Dim ef As New Fehlermeldung(st, ee, False, "")
            Return
        Finally
            If Not INS5Command Is Nothing Then
                INS5Command.Dispose()
            End If
        End Try

        '
        '
        ' hier wird die Struktur der Lohngruppen erstellt
        '
        '
        Try
            Dim pk1(0) As DataColumn
            Dim pk2(0) As DataColumn

            ' DataSet table lookups by name ignore case when the names are unique, so "gru" and
            ' "tl" find GRU and TL.
            pk1(0) = myDataSet.Tables("gru").Columns("GNR")
            pk2(0) = myDataSet.Tables("tl").Columns("GNR")

            ' The relation also creates constraints. Adding it throws if group numbers repeat in
            ' GRU or if any wage entry names a group that is missing from GRU.
            Dim myTLRelation As New DataRelation("GNR_TNR", pk1, pk2)
            myDataSet.Relations.Add(myTLRelation)
        Catch ee As Exception
            ' After this message the DataSet is still bound and shown, but without the group
            ' relation.
            MessageBox.Show("Die Struktur der Lohngruppen ist fehlerhaft!", "", MessageBoxButtons.OK, _
       MessageBoxIcon.Question)
        End Try
        LOANZ.DataSource = myDataSet
        LOANZ.Show()
    End Sub

    ''' <summary>
    ''' Builds the flat wage list. It fills dtKASLON_ALL ordered by NUMMER and adds the display
    ''' columns OZ, BZ and EK, then binds the table to LOANZ unless lotre is True.
    ''' </summary>
    Private Sub L_LO_EIN()
        iBS_SetStatusText("Einlesen Lohn aktiv...")
        Refresh()
        Dim INS1Command As New OdbcCommand
        INS1Command.Parameters.Clear()
        Try
            INS1Command.Connection = cnnPGMKAIBS
            ' Ordering by NUMMER puts each shorter number ahead of its extensions. L_LO_TREE2
            ' relies on this when it tracks the previous row.
            INS1Command.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            INS1Command.Parameters.Add("FIRMA", OdbcType.Int).Value = LO_FIRMA
            INS1Command.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_lo
            INS1Command.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            INS1Command.CommandType = CommandType.Text
            daKASLON_ALL.SelectCommand = INS1Command
            dtKASLON_ALL = New DataTable
            dtKASLON_ALL.Clear()
            daKASLON_ALL.Fill(dtKASLON_ALL)
            ' With no entries the list is hidden and lozae is set to 0. dtKASLON_ALL stays empty
            ' for later readers.
            If dtKASLON_ALL.Rows.Count = 0 Then
                lozae = 0
                LOANZ.Hide()
                Return
            End If
            lozae = dtKASLON_ALL.Rows.Count
            ' The display columns are added after Fill, so every row starts with them empty and
            ' the loop fills them.
            dtKASLON_ALL.Columns.Add("OZ", GetType(String))
            dtKASLON_ALL.Columns.Add("BZ", GetType(String))
            dtKASLON_ALL.Columns.Add("EK", GetType(String))
            Dim mazaldif As Integer = 0
            For i = 0 To dtKASLON_ALL.Rows.Count - 1
                With dtKASLON_ALL.Rows(i)
                    Dim miz1 As Integer = dtKASLON_ALL.Rows.Count
                    .Item("OZ") = iBSStr(dtKASLON_ALL.Rows(i)("NUMMER")).Trim
                    .Item("BZ") = iBSStr(dtKASLON_ALL.Rows(i)("BEZ")).Trim
                    ' ME and KA are written back trimmed, so both columns must exist in the KASLON
                    ' result or the loop throws into the catch.
                    .Item("ME") = iBSStr(dtKASLON_ALL.Rows(i)("ME")).Trim
                    .Item("KA") = iBSStr(dtKASLON_ALL.Rows(i)("KA")).Trim
                    ' STD is shown with four decimals and culture-dependent group separators; for
                    ' example, 1234.5 becomes "1,234.5000" under an English culture.
                    .Item("EK") = iBSDec(dtKASLON_ALL.Rows(i)("STD")).ToString("###,###,##0.0000")
                    ' A zero rate shows as an empty cell instead of "0.0000".
                    If iBSDec(dtKASLON_ALL.Rows(i)("STD")) = 0 Then
                        .Item("EK") = ""
                    End If
                End With
            Next i
            ' With lotre True the table is only filled, not bound, leaving the display to the
            ' caller.
            If lotre = True Then
                Return
            End If
            LOANZ.DataSource = dtKASLON_ALL
        Catch ee As Exception
            Dim st As New StackTrace()
            Dim ef As New Fehlermeldung(st, ee, False, "")
            Return
        Finally
            If Not INS1Command Is Nothing Then
                INS1Command.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a one-level tree. Each wage number is split after lost1 characters: the first part is
    ''' the parent key, and the rest, if any, is the child key.
    ''' </summary>
    Private Sub L_LO_TREE1(ByVal lost1 As Object)
        Dim stf1A As String = ""
        Dim ptf1A As String = ""
        Dim iuCount As Integer = 0
        Try
            ' creating a DataSet
            Dim myDataSet As New DataSet()

            ' creating DataTables
            Dim myStf1ATable As New DataTable()
            Dim myPtf1Table As New DataTable()
            Dim loca_tx, m_lo_nr, lo_bz, iuTX, lo_me As String
            Dim maswil As Double

            myStf1ATable.TableName = "st1"
            myStf1ATable.Columns.Add("S1", GetType(String))
            myStf1ATable.Columns.Add("TX", GetType(String))
            myStf1ATable.Columns.Add("OZ", GetType(String))

            myDataSet.Tables.Add(myStf1ATable)

            myPtf1Table.TableName = "pos"
            myPtf1Table.Columns.Add("S1", GetType(String))
            myPtf1Table.Columns.Add("S0", GetType(String))
            myPtf1Table.Columns.Add("TX", GetType(String))
            myPtf1Table.Columns.Add("OZ", GetType(String))

            myDataSet.Tables.Add(myPtf1Table)

            ' dtKASLON_ALL must already have been filled by L_LO_EIN or L_LO_GRU.
            For i = 0 To dtKASLON_ALL.Rows.Count - 1
                m_lo_nr = iBSStr(dtKASLON_ALL.Rows(i)("NUMMER")).Trim
                lo_bz = iBSStr(dtKASLON_ALL.Rows(i)("BEZ")).Trim
                loca_tx = m_lo_nr & " " & lo_bz
                lo_me = iBSStr(dtKASLON_ALL.Rows(i)("ME")).Trim
                maswil = iBSDec(dtKASLON_ALL.Rows(i)("STD")).ToString("###,###,##0.0000")
                ' For example, with lost1 = 2, "0105" splits into "01" and "05" and becomes a
                ' child row, while "01" leaves an empty rest and becomes a parent row. A number
                ' shorter than lost1 makes Substring throw, which leads to the list fallback.
                stf1A = m_lo_nr.Substring(0, lost1)
                iuCount = m_lo_nr.Length
                ptf1A = m_lo_nr.Substring(lost1, iuCount - lost1)
                ' Rows with a non-empty rest become children. Otherwise the row becomes a parent,
                ' unless its prefix is also empty.
                If ptf1A <> "" Then
                    myPtf1Table.Rows.Add(stf1A, ptf1A, loca_tx, m_lo_nr)
                    iuCount = 0
                Else
                    If stf1A <> "" Then
                        myStf1ATable.Rows.Add(stf1A, loca_tx, m_lo_nr)
                        iuCount = 0
                    End If
                End If
            Next i
            '
            '
            ' hier wird die Struktur der Lohnnummer erstellt
            '
            '
            Dim pk1(0) As DataColumn
            Dim pk2(0) As DataColumn
            pk1(0) = myDataSet.Tables("st1").Columns("S1")
            pk2(0) = myDataSet.Tables("pos").Columns("S1")
            ' Adding the relation throws if parent numbers repeat or if a child's prefix has no
            ' parent row. The catch then shows the list instead.
            Dim mySt13Relation As New DataRelation("S1_S0", pk1, pk2)
            myDataSet.Relations.Add(mySt13Relation)
            '
            '
            ' hier wird die Struktur der Lohnnummer erzeugt
            '
            '
            LOANZ.DataSource = myDataSet
        Catch ee As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der Lohnnummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
            ASK()
            ' lotre is cleared so L_LO_EIN binds the rebuilt list to LOANZ instead of only filling
            ' it.
            lotre = False
            L_LO_EIN()
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Builds a two-level tree. The first lost2 characters of a wage number form the top key S2,
    ''' the next lost1 characters form the middle key S1, and any rest is the position key S0.
    ''' </summary>
    Private Sub L_LO_TREE2(ByVal lost1 As Object, ByVal lost2 As Object)
        Dim stf1A As String = ""
        Dim stf1B As String = ""
        Dim ptf1A As String = ""
        Dim iuCount As Integer = 0
        Try
            ' creating a DataSet
            Dim myDataSet As New DataSet()

            ' creating DataTables
            Dim myStf2Table As New DataTable()
            Dim myStf1ATable As New DataTable()
            Dim myPtf1Table As New DataTable()
            Dim lsuf1, loca_tx, zf2A, lo_nr, lo_bz, iuTX, lo_me As String
            Dim maswil As Double
            Dim wozf2A As String
            Dim tf2Avorhand As Integer = 0

            myStf2Table.TableName = "st2"
            myStf2Table.Columns.Add("S2", GetType(String))
            myStf2Table.Columns.Add("TX", GetType(String))
            myStf2Table.Columns.Add("OZ", GetType(String))

            myDataSet.Tables.Add(myStf2Table)

            myStf1ATable.TableName = "st1"
            myStf1ATable.Columns.Add("S2", GetType(String))
            myStf1ATable.Columns.Add("S1", GetType(String))
            myStf1ATable.Columns.Add("TX", GetType(String))
            myStf1ATable.Columns.Add("OZ", GetType(String))

            myDataSet.Tables.Add(myStf1ATable)

            myPtf1Table.TableName = "pos"
            myPtf1Table.Columns.Add("S2", GetType(String))
            myPtf1Table.Columns.Add("S1", GetType(String))
            myPtf1Table.Columns.Add("S0", GetType(String))
            myPtf1Table.Columns.Add("TX", GetType(String))
            myPtf1Table.Columns.Add("OZ", GetType(String))

            myDataSet.Tables.Add(myPtf1Table)

            For i = 0 To dtKASLON_ALL.Rows.Count - 1
                lo_nr = iBSStr(dtKASLON_ALL.Rows(i)("NUMMER")).Trim
                lo_bz = iBSStr(dtKASLON_ALL.Rows(i)("BEZ")).Trim
                lo_me = iBSStr(dtKASLON_ALL.Rows(i)("ME")).Trim
                maswil = iBSDec(dtKASLON_ALL.Rows(i)("STD")).ToString("###,###,##0.0000")
                loca_tx = lo_nr & " " & lo_bz
                ' For example, with lost2 = 2 and lost1 = 2, "01" is a top row, "0102" is a middle
                ' row under "01", and "010203" is a position under "01"/"02".
                stf1A = lo_nr.Substring(0, lost2)
                iuCount = lo_nr.Length
                ' The middle segment needs at least lost2 + lost1 characters. A number longer than
                ' lost2 but shorter than that, such as "012" here, makes Substring throw and leads
                ' to the list fallback.
                If iuCount > lost2 Then
                    stf1B = lo_nr.Substring(lost2, lost1)
                Else
                    stf1B = ""
                End If
                ' The position key is everything after the first lost2 + lost1 characters and is
                ' empty when nothing is left.
                If (iuCount > (lost1 + lost2)) Then
                    ptf1A = lo_nr.Substring((lost2 + lost1), (iuCount - lost1 - lost2))
                Else
                    ptf1A = ""
                End If
                '
                '
                ' Hier wird der Positionstext aufgebaut
                '
                '
                If ptf1A <> "" Then
                    ' When a position directly follows a top row, a placeholder middle row is
                    ' added first. Its text is "S2.S1" and its OZ is "Fehlstufe". For example,
                    ' "01" followed by "010203" adds the middle row "01"/"02" with text "01.02".
                    If tf2Avorhand = 1 Then
                        myStf1ATable.Rows.Add(stf1A, stf1B, stf1A & "." & stf1B, "Fehlstufe")
                    End If
                    myPtf1Table.Rows.Add(stf1A, stf1B, ptf1A, loca_tx, lo_nr)
                    ' The flag is reset here, so only a position immediately after a top row gets
                    ' a placeholder. A missing middle level anywhere else leaves the position
                    ' without a parent.
                    tf2Avorhand = 0
                Else
                    If stf1B <> "" Then
                        myStf1ATable.Rows.Add(stf1A, stf1B, loca_tx, lo_nr)
                        tf2Avorhand = 0
                    Else
                        If stf1A <> "" Then
                            myStf2Table.Rows.Add(stf1A, loca_tx, lo_nr)
                            ' The flag records that the last row read was a top-level row.
                            tf2Avorhand = 1
                        End If
                    End If
                End If
            Next i
            '
            '
            ' hier wird die Struktur der Lohnnummer erstellt
            '
            '
            Dim pk1(0) As DataColumn
            Dim pk2(0) As DataColumn
            pk1(0) = myDataSet.Tables("st2").Columns("S2")
            pk2(0) = myDataSet.Tables("st1").Columns("S2")
            ' Links each top row to its middle rows through S2. Repeated top keys, or middle rows
            ' with an unknown S2, make adding this relation throw.
            Dim mySt13Relation As New DataRelation("S2_S1", pk1, pk2)
            myDataSet.Relations.Add(mySt13Relation)
            '
            Dim pk3(1) As DataColumn
            Dim pk4(1) As DataColumn
            pk3(0) = myDataSet.Tables("st1").Columns("S2")
            pk3(1) = myDataSet.Tables("st1").Columns("S1")
            pk4(0) = myDataSet.Tables("pos").Columns("S2")
            pk4(1) = myDataSet.Tables("pos").Columns("S1")
            ' Positions hang under middle rows through the pair S2, S1. A position without a
            ' matching middle row makes adding this relation throw and triggers the list fallback.
            Dim myPt12Relation As New DataRelation("S1_S0", pk3, pk4)
            myDataSet.Relations.Add(myPt12Relation)

            LOANZ.DataSource = myDataSet
        Catch ee As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der Lohnnummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
            ASK()
            ' lotre is cleared so the fallback list from L_LO_EIN is bound to LOANZ.
            lotre = False
            L_LO_EIN()
        Finally

        End Try
    End Sub

End Class
