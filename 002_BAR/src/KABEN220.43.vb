' Loads Lohn entries from KASLON and shows them in LOANZ in one of three ways: as a flat list,
' grouped under the Lohn groups from KASGEW, or as a tree built by cutting each NUMMER into
' fixed-length segments whose lengths come from lost1 to lost5. L_LO_TREE chooses the view. With
' logru set it goes to L_LO_GRU; otherwise L_LO_EIN fills the shared dtKASLON_ALL and binds it
' only while lotre is False, so the tree builders must run after it and read that same table. Each
' tree builder assembles a DataSet of parent and child tables joined by DataRelations. Any
' exception while splitting numbers or adding relations is shown as a message, resets lotre and
' reloads the flat list instead.
Option Explicit On

Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports VB = Microsoft.VisualBasic

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " SUBs "

    ''' <summary>
    ''' Dispatcher for the LOANZ view. The order matters: L_LO_EIN must fill dtKASLON_ALL before any
    ''' tree builder runs, and with lotre True it fills the table without binding it.
    ''' </summary>
    Public Sub L_LO_TREE()
        ' L_LO_GRU sets logru True itself, so once the group view is chosen this branch is taken
        ' on every later call while the flag stays set.
        If logru = True Then
            L_LO_GRU()
            Exit Sub
        End If
        ' Without a first segment length NUMMER cannot be split, so a tree is ruled out and the
        ' flat list is forced.
        If lost1 = 0 Then
            lotre = False
        End If
        ' When lotre is False this call binds the flat list, which is why the early exit below
        ' leaves that list showing.
        L_LO_EIN()
        If lotre = False Then
            Exit Sub
        End If
        ' Four or five levels produce a message and fall back to the flat list. No tree is built
        ' here.
        If lost5 > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die LO Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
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
            ' lotre must be cleared before reloading; otherwise L_LO_EIN would return before
            ' binding and LOANZ would keep its old source.
            lotre = False
            L_LO_EIN()
            Exit Sub
        End If
        If lost4 > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die LO Struktur hat vier Stufen! Es wird eine Liste erzeugt!")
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
            lotre = False
            L_LO_EIN()
            Exit Sub
        End If
        ' Levels are tested from deepest to shallowest, so the highest defined level picks the
        ' builder; e.g. lost1=2, lost2=3, lost3=0 calls L_LO_TREE2 with segment lengths 2 and 3.
        If lost3 > 0 Then
            L_LO_TREE3(lost1, lost2, lost3)
            Exit Sub
        End If
        If lost2 > 0 Then
            L_LO_TREE2(lost1, lost2)
            Exit Sub
        End If
        If lost1 > 0 Then
            L_LO_TREE1(lost1)
        End If
    End Sub


    ''' <summary>
    ''' Builds a two-level view: group rows from KASGEW as parents, Lohn entries from KASLON as
    ''' children, linked on the group number.
    ''' </summary>
    Private Sub L_LO_GRU()

        iBS_SetStatusText("Einlesen Lohngruppen aktiv...")
        logru = True

        Dim tx2 As String
        Dim myTX As String

        Dim lonz As String
        Dim [ME] As String

        Dim myDataSet As DataSet = New DataSet()

        ' Parent table GRU holds one row per group and child table TL one row per entry; GNR is
        ' the join key in both.
        Dim myPARENTTable As DataTable = New DataTable()
        myPARENTTable.TableName = "GRU"
        myPARENTTable.Columns.Add("GNR", GetType(System.String))
        myPARENTTable.Columns.Add("BEZ", GetType(System.String))
        myDataSet.Tables.Add(myPARENTTable)

        Dim myCHILDTable As DataTable = New DataTable()
        myCHILDTable.TableName = "TL"
        myCHILDTable.Columns.Add("GNR", GetType(System.String))
        myCHILDTable.Columns.Add("TNR", GetType(System.String))
        myCHILDTable.Columns.Add("BEZ", GetType(System.String))
        myCHILDTable.Columns.Add("DIM", GetType(System.String))
        myDataSet.Tables.Add(myCHILDTable)

        Dim cmd As New Odbc.OdbcCommand()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASGEW WHERE " &
                              "FIRMA = ? AND " &
                              "TYP = ?  AND " &
                              "NUMMER > ? " &
                              "ORDER BY NUMMER"
            ' NUMMER is compared as text against "0", not numerically.
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GW_FIRMA
            cmd.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "L"
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            cmd.CommandType = CommandType.Text

            daKASGEW.SelectCommand = cmd
            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)

            ' With no groups the dataset is never bound; LOANZ is hidden and the count cleared.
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
                Exit Sub
            End If

        Catch ex As Exception
            ' Errors are reported through Fehlermeldung and the method leaves LOANZ as it was.
            Dim st As New StackTrace
            Dim objError As New Fehlermeldung(st, ex, False, "")
            Exit Sub

        Finally

            If Not cmd Is Nothing Then cmd.Dispose()

        End Try

        ' The "0" parent is added first because entries with a blank GRUPPE are filed under "0"
        ' below and need a parent row for the relation.
        myPARENTTable.Rows.Add(New Object() {"0", "Ohne Gruppe"})


        Dim i As Integer
        For i = 0 To dtKASGEW.Rows.Count - 1

            tx2 = iBSStr(dtKASGEW.Rows(i).Item("NUMMER")).Trim
            myTX = iBSStr(dtKASGEW.Rows(i).Item("BEZ1")).Trim
            ' Display text is number, then name; e.g. NUMMER "12", BEZ1 "Bau" gives "12 Bau".
            myTX = tx2 & " " & myTX

            myPARENTTable.Rows.Add(New Object() {tx2, myTX})

        Next i

        Dim cmd1 As New Odbc.OdbcCommand()
        cmd1.Parameters.Clear()

        Try
            cmd1.Connection = cnnPGMKAIBS
            cmd1.CommandText = "SELECT * FROM KASLON WHERE " &
                               "FIRMA = ? AND " &
                               "KATALOG = ? AND " &
                               "NUMMER > ? " &
                               "ORDER BY GRUPPE ASC, NUMMER ASC"
            ' Entries use LO_FIRMA and catalogue uk_lo, while groups use GW_FIRMA; ordering by
            ' GRUPPE then NUMMER lists the entries group by group.
            cmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
            cmd1.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_lo
            cmd1.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"

            cmd1.CommandType = CommandType.Text

            daKASLON_ALL.SelectCommand = cmd1
            dtKASLON_ALL = New DataTable
            dtKASLON_ALL.Clear()
            daKASLON_ALL.Fill(dtKASLON_ALL)

            ' No entries: the group rows already built are discarded and LOANZ is hidden.
            If dtKASLON_ALL.Rows.Count = 0 Then
                lozae = 0
                LOANZ.Hide()
                Exit Sub
            End If

            lozae = dtKASLON_ALL.Rows.Count
            ' The progress bar is sized to the row count, stepped once per row and closed with
            ' "AUS" after the loop.
            L_PB_ANZ("EIN", lozae)

            Dim j As Integer
            For j = 0 To dtKASLON_ALL.Rows.Count - 1
                UPB.PerformStep()

                lonz = iBSStr(dtKASLON_ALL.Rows(j).Item("GRUPPE")).Trim
                tx2 = iBSStr(dtKASLON_ALL.Rows(j).Item("NUMMER")).Trim
                myTX = iBSStr(dtKASLON_ALL.Rows(j).Item("BEZ")).Trim
                ' ME is stored in the child's DIM column.
                [ME] = iBSStr(dtKASLON_ALL.Rows(j).Item("ME")).Trim

                myTX = tx2 & " " & myTX

                ' A blank GRUPPE is mapped to the "0" group so that every child has a non-empty
                ' key.
                If lonz = "" Then
                    myCHILDTable.Rows.Add(New Object() {"0", tx2, myTX, [ME]})
                Else
                    myCHILDTable.Rows.Add(New Object() {lonz, tx2, myTX, [ME]})
                End If

            Next j
            L_PB_ANZ("AUS", 0)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim objError As New Fehlermeldung(st, ex, False, "")

            Exit Sub

        Finally

            If Not cmd1 Is Nothing Then cmd1.Dispose()

        End Try

        Try
            ' The lowercase names still find "GRU" and "TL" because DataSet resolves table names
            ' case-insensitively when only one table matches.
            Dim parentCOLUMN As DataColumn() = {myDataSet.Tables("gru").Columns("GNR")}
            Dim childCOLUMN As DataColumn() = {myDataSet.Tables("tl").Columns("GNR")}

            ' By default the relation also adds a unique constraint on GRU.GNR and a foreign key
            ' on TL.GNR. Duplicate group numbers, or an entry whose GRUPPE has no group row, make
            ' Add throw; the dataset is then still bound below, only without the hierarchy.
            Dim myRELATION As DataRelation = New DataRelation("GNR_TNR", parentCOLUMN, childCOLUMN)
            myDataSet.Relations.Add(myRELATION)
        Catch ex As Exception
            MessageBox.Show("Die Struktur der Lohngruppen ist fehlerhaft!", "",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        LOANZ.DataSource = myDataSet
        LOANZ.Show()

    End Sub


    ''' <summary>
    ''' Reads every entry for LO_FIRMA and uk_lo, ordered by NUMMER, into dtKASLON_ALL. It adds
    ''' display columns and binds the table to LOANZ unless a tree is being built.
    ''' </summary>
    Private Sub L_LO_EIN()

        iBS_SetStatusText("Einlesen Lohn aktiv...")
        Me.Refresh()

        Dim cmd1 As New Odbc.OdbcCommand()
        cmd1.Parameters.Clear()
        Try
            cmd1.Connection = cnnPGMKAIBS
            cmd1.CommandText = "SELECT * FROM KASLON WHERE " &
                               "FIRMA = ? AND " &
                               "KATALOG = ? AND " &
                               "NUMMER > ? " &
                               "ORDER BY NUMMER"
            cmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
            cmd1.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_lo
            cmd1.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"

            cmd1.CommandType = CommandType.Text

            daKASLON_ALL.SelectCommand = cmd1
            dtKASLON_ALL = New DataTable
            dtKASLON_ALL.Clear()
            daKASLON_ALL.Fill(dtKASLON_ALL)

            ' An empty result shows LOANZ with no data source. lotre is left unchanged, so a
            ' caller in tree mode still continues and builds over an empty table.
            If dtKASLON_ALL.Rows.Count = 0 Then
                lozae = 0
                LOANZ.Show()
                LOANZ.DataSource = Nothing
                Exit Sub
            End If
            lozae = dtKASLON_ALL.Rows.Count
            L_PB_ANZ("EIN", lozae)

            ' Three display columns are appended to the fetched table, while ME and KA are
            ' overwritten in place, so the query result must contain both of those columns.
            dtKASLON_ALL.Columns.Add("OZ", GetType(System.String))
            dtKASLON_ALL.Columns.Add("BZ", GetType(System.String))
            dtKASLON_ALL.Columns.Add("EK", GetType(System.String))

            Dim tno As Integer = 0
            Dim i As Integer
            For i = 0 To dtKASLON_ALL.Rows.Count - 1
                UPB.PerformStep()
                Dim dtrow As DataRow = dtKASLON_ALL.Rows(i)
                tno = dtKASLON_ALL.Rows.Count

                dtrow("OZ") = iBSStr(dtKASLON_ALL.Rows(i).Item("NUMMER")).Trim
                dtrow("BZ") = iBSStr(dtKASLON_ALL.Rows(i).Item("BEZ")).Trim
                dtrow("ME") = iBSStr(dtKASLON_ALL.Rows(i).Item("ME")).Trim
                dtrow("KA") = iBSStr(dtKASLON_ALL.Rows(i).Item("KA")).Trim
                ' EK gets four decimals and group separators of the current culture; e.g. 1234.5
                ' becomes "1,234.5000" under an English culture, and zero becomes blank just
                ' below.
                dtrow("EK") = iBSDec(dtKASLON_ALL.Rows(i).Item("STD")).ToString("###,###,##0.0000")
                If iBSDec(dtKASLON_ALL.Rows(i).Item("STD")) = 0 Then
                    dtrow("EK") = ""
                End If
            Next i
            L_PB_ANZ("AUS", 0)
            ' In tree mode the method returns with the table filled but unbound, leaving binding
            ' to the tree builder; Finally still disposes the command.
            If lotre = True Then
                Exit Sub
            End If

            LOANZ.DataSource = dtKASLON_ALL

        Catch ex As Exception
            Dim st As New StackTrace
            Dim objError As New Fehlermeldung(st, ex, False, "")

        Finally

            If Not cmd1 Is Nothing Then cmd1.Dispose()

        End Try

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub


    ''' <summary>
    ''' Builds a two-level tree: each NUMMER is split after lost1 characters, the prefix becoming
    ''' the group key S1 and the remainder the position key S0.
    ''' </summary>
    Private Sub L_LO_TREE1(ByVal lost1 As Object)

        Dim str As String = ""
        Dim stl As String = ""
        Dim len As Integer = 0

        Try
            Dim myDataSet As DataSet = New DataSet()

            Dim myPARENTTable As DataTable = New DataTable()
            myPARENTTable.TableName = "st1"
            myPARENTTable.Columns.Add("S1", GetType(System.String))
            myPARENTTable.Columns.Add("TX", GetType(System.String))
            myPARENTTable.Columns.Add("OZ", GetType(System.String))
            myDataSet.Tables.Add(myPARENTTable)

            Dim myCHILDTable As DataTable = New DataTable()
            myCHILDTable.TableName = "pos"
            myCHILDTable.Columns.Add("S1", GetType(System.String))
            myCHILDTable.Columns.Add("S0", GetType(System.String))
            myCHILDTable.Columns.Add("TX", GetType(System.String))
            myCHILDTable.Columns.Add("OZ", GetType(System.String))
            myDataSet.Tables.Add(myCHILDTable)

            Dim stop1 As Integer = 0

            Dim i As Integer
            For i = 0 To dtKASLON_ALL.Rows.Count - 1

                Dim tx1 As String = iBSStr(dtKASLON_ALL.Rows(i).Item("NUMMER")).Trim
                Dim myTX As String = iBSStr(dtKASLON_ALL.Rows(i).Item("BEZ")).Trim
                Dim myTX2 As String = tx1 & " " & myTX
                Dim [ME] As String = iBSStr(dtKASLON_ALL.Rows(i).Item("ME")).Trim
                Dim EK As Double = CDbl(iBSDec(dtKASLON_ALL.Rows(i).Item("STD")).ToString("###,###,##0.0000"))

                ' Example with lost1=2: "0105" gives str "01" and stl "05", so it becomes a
                ' position under group "01"; "01" gives an empty stl, so it becomes a group row. A
                ' NUMMER shorter than lost1 makes Substring throw and lands in Catch.
                str = tx1.Substring(0, CInt(lost1))
                len = tx1.Length
                stl = tx1.Substring(CInt(lost1), CInt(len - lost1))

                ' A position needs an earlier or later group row with the same prefix; the
                ' relation below enforces this.
                If stl <> "" Then   ' Position
                    myCHILDTable.Rows.Add(New Object() {str, stl, myTX2, tx1})
                    stop1 = 0
                ElseIf str <> "" Then
                    myPARENTTable.Rows.Add(New Object() {str, myTX2, tx1})
                    stop1 = 0
                End If
            Next i

            Dim parentCOLUMN As DataColumn() = {myDataSet.Tables("st1").Columns("S1")}
            Dim childCOLUMN As DataColumn() = {myDataSet.Tables("pos").Columns("S1")}
            ' The relation adds a unique constraint on st1.S1 and a foreign key from pos.S1. A
            ' duplicate group number, or a position whose prefix has no group row, throws here.
            Dim myRELATION As DataRelation = New DataRelation("S1_S0", parentCOLUMN, childCOLUMN)
            myDataSet.Relations.Add(myRELATION)
            LOANZ.DataSource = myDataSet

        Catch ex As Exception
            ' On any failure the user is told, lotre is cleared and L_LO_EIN re-reads and binds
            ' the flat list.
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
            lotre = False
            L_LO_EIN()
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Builds a three-level tree. The leading segment is lost2 characters long and the second
    ''' segment lost1 characters; whatever follows is the position.
    ''' </summary>
    Private Sub L_LO_TREE2(ByVal lost1 As Object, ByVal lost2 As Object)

        Dim str As String = ""
        Dim stl As String = ""
        Dim stm As String = ""
        Dim len As Integer = 0

        Try
            Dim myDataSet As DataSet = New DataSet()

            Dim myPARENTTable As DataTable = New DataTable()
            myPARENTTable.TableName = "st2"
            myPARENTTable.Columns.Add("S2", GetType(System.String))
            myPARENTTable.Columns.Add("TX", GetType(System.String))
            myPARENTTable.Columns.Add("OZ", GetType(System.String))
            myDataSet.Tables.Add(myPARENTTable)

            Dim myCHILD1Table As DataTable = New DataTable()
            myCHILD1Table.TableName = "st1"
            myCHILD1Table.Columns.Add("S2", GetType(System.String))
            myCHILD1Table.Columns.Add("S1", GetType(System.String))
            myCHILD1Table.Columns.Add("TX", GetType(System.String))
            myCHILD1Table.Columns.Add("OZ", GetType(System.String))
            myDataSet.Tables.Add(myCHILD1Table)

            Dim myCHILD2Table As DataTable = New DataTable()
            myCHILD2Table.TableName = "pos"
            myCHILD2Table.Columns.Add("S2", GetType(System.String))
            myCHILD2Table.Columns.Add("S1", GetType(System.String))
            myCHILD2Table.Columns.Add("S0", GetType(System.String))
            myCHILD2Table.Columns.Add("TX", GetType(System.String))
            myCHILD2Table.Columns.Add("OZ", GetType(System.String))
            myDataSet.Tables.Add(myCHILD2Table)

            Dim stop1 As Integer = 0

            Dim i As Integer
            For i = 0 To dtKASLON_ALL.Rows.Count - 1

                Dim tx1 As String = iBSStr(dtKASLON_ALL.Rows(i).Item("NUMMER")).Trim
                Dim myTX As String = iBSStr(dtKASLON_ALL.Rows(i).Item("BEZ")).Trim
                Dim [ME] As String = iBSStr(dtKASLON_ALL.Rows(i).Item("ME")).Trim
                Dim EK As Double = CDbl(iBSDec(dtKASLON_ALL.Rows(i).Item("STD")).ToString("###,###,##0.0000"))

                Dim myTX2 As String = tx1 & " " & myTX

                ' Example with lost2=2 and lost1=2: "010203" gives "01", "02" and "03" and becomes
                ' a position; "0102" becomes a subgroup row; "01" becomes a top row. A NUMMER such
                ' as "010", longer than lost2 but shorter than lost2+lost1, makes Substring(2,2)
                ' throw, as does one shorter than lost2, and the flat list is used.
                str = tx1.Substring(0, CInt(lost2))  ' Hauptgruppen
                len = tx1.Length
                If len > lost2 Then
                    stl = tx1.Substring(CInt(lost2), CInt(lost1))      ' Untergruppen
                Else
                    stl = ""
                End If
                If len > lost1 + lost2 Then
                    stm = tx1.Substring(CInt(lost2 + lost1), CInt(len - lost1 - lost2))   ' Position
                Else
                    stm = ""
                End If

                ' stop1 records that the previous row was a top group. A position right after it
                ' first gets a placeholder subgroup row (TX "01.02", OZ "Fehlstufe") so that
                ' relation S1_S0 finds a parent. This happens only directly after a top row; a
                ' missing subgroup anywhere else makes the relation fail.
                If stm <> "" Then   ' Position
                    If stop1 = 1 Then
                        myCHILD1Table.Rows.Add(New Object() {str, stl, str & "." & stl, "Fehlstufe"})
                    End If
                    myCHILD2Table.Rows.Add(New Object() {str, stl, stm, myTX2, tx1})
                    stop1 = 0
                ElseIf stl <> "" Then
                    myCHILD1Table.Rows.Add(New Object() {str, stl, myTX2, tx1})
                    stop1 = 0
                ElseIf str <> "" Then
                    myPARENTTable.Rows.Add(New Object() {str, myTX2, tx1})
                    stop1 = 1
                End If
            Next i
            ' Each relation puts a unique constraint on its parent key columns and a foreign key
            ' on the child, so duplicate keys or orphan rows throw and trigger the fallback.
            Dim parentCOLUMN As DataColumn() = {myDataSet.Tables("st2").Columns("S2")}
            Dim child1COLUMN As DataColumn() = {myDataSet.Tables("st1").Columns("S2")}
            Dim myRELATION As DataRelation = New DataRelation("S2_S1", parentCOLUMN, child1COLUMN)
            myDataSet.Relations.Add(myRELATION)
            ' The key is composite (S2,S1) so that subgroup "02" under "01" stays distinct from
            ' subgroup "02" under "03".
            Dim parent1COLUMN As DataColumn() = {myDataSet.Tables("st1").Columns("S2"), myDataSet.Tables("st1").Columns("S1")}
            Dim child2COLUMN As DataColumn() = {myDataSet.Tables("pos").Columns("S2"), myDataSet.Tables("pos").Columns("S1")}
            Dim myRELATION1 As DataRelation = New DataRelation("S1_S0", parent1COLUMN, child2COLUMN)
            myDataSet.Relations.Add(myRELATION1)

            LOANZ.DataSource = myDataSet

        Catch ex As Exception
            ' Same fallback as in L_LO_TREE1: message, lotre cleared, flat list reloaded and bound
            ' by L_LO_EIN.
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
            lotre = False
            L_LO_EIN()
        Finally
        End Try

    End Sub


#End Region

End Class
