' Loads wage data for this form from the ODBC tables KASGEW and KASLON and binds it to the XXANZ
' grid as a hierarchical DataSet, hiding the LOANZ grid. L_LO_GRU nests wage items under wage
' groups. If that relation cannot be built, it clears logru and lotre and calls L_LO_EIN, which
' refills the shared table dtKASLON_ALL in number order. L_LO_TREE1 and L_LO_TREE2 take that
' shared table and cut each wage number into fixed-width segments to build a two-level or
' three-level tree. Every method that queries the database reports progress through L_PB_ANZ and
' UPB, and the tree methods rely on dtKASLON_ALL already being filled.
Imports CYLARIA.ENTW.iBS
Imports NUI = CYLARIA.ENTW.iBS.Controls
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc

Imports Ionic.Zip
Imports System.IO.Directory

Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports GL

Partial Friend Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds a two-level DataSet with groups from KASGEW (TYP "L") as parents and wage items from
    ''' KASLON as children. It then binds the DataSet to XXANZ. If either read fails or KASGEW
    ''' returns no rows, the method returns without binding XXANZ; if KASLON returns no rows, it
    ''' hides XXANZ and returns.
    ''' </summary>
    Private Sub L_LO_GRU()

        ' --------------------------------------------
        ' Einlesen Lohngruppen
        ' --------------------------------------------

        Dim val1, val2, val3, val4 As String

        iBS_SetStatusText("Einlesen Lohngruppen aktiv...")
        Me.Refresh()

        ' Marks that the group view is active. The relation failure path further down clears this
        ' flag together with lotre before falling back to the flat read.
        logru = True

        ' DataSet & DataTables
        ' --------------------------------------------
        Dim klso024DS As New DataSet
        ' GRU-Table - Anlegen und Relation
        Dim klso024GRUTable As New DataTable
        ' Parent table: GNR holds the group number and joins to TL.GNR. BEZ holds the display
        ' text, which is the number and the description.
        klso024GRUTable.TableName = "GRU"
        ' Columns
        klso024GRUTable.Columns.Add("GNR", GetType(String))
        klso024GRUTable.Columns.Add("BEZ", GetType(String))

        ' DataTable in die Dataset aufnehmen
        klso024DS.Tables.Add(klso024GRUTable)

        ' TL-Table - Anlegen und Relation
        Dim klso024TLTable As New DataTable
        ' Child table: GNR is the owning group, TNR the wage number, BEZ the display text and DIM
        ' the unit taken from ME.
        klso024TLTable.TableName = "TL"
        ' Columns
        klso024TLTable.Columns.Add("GNR", GetType(String))
        klso024TLTable.Columns.Add("TNR", GetType(String))
        klso024TLTable.Columns.Add("BEZ", GetType(String))
        klso024TLTable.Columns.Add("DIM", GetType(String))

        ' DataTable in die Dataset aufnehmen
        klso024DS.Tables.Add(klso024TLTable)
        ' --------------------------------------------

        ' Einlesen KASGEW - ERGEBNIS in Table "dtKASGEW"
        ' --------------------------------------------
        Dim cmd011 As New OdbcCommand
        cmd011.Parameters.Clear()

        Try
            cmd011.Connection = cnnPGMKAIBS
            ' NUMMER is bound as a character parameter, so "> '0'" is a string comparison. Rows
            ' are returned in number order, which fixes the order of the groups.
            cmd011.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? ORDER BY NUMMER"
            cmd011.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            cmd011.Parameters.Add("TYP", OdbcType.Char).Value = "L"
            cmd011.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            cmd011.CommandType = CommandType.Text
            daKASGEW.SelectCommand = cmd011

            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)

            ' With no groups there is nothing to nest under. The user gets a one-button message,
            ' lozae is reset and the method stops before KASLON is read.
            If dtKASGEW.Rows.Count = 0 Then

                ' iBS.NET - Message "Keine Lohngruppen vorhanden!"
                ' ----------------------------------------------------------------------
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
                ' ----------------------------------------------------------------------

                lozae = 0
                LOANZ.Hide()
                Exit Sub

            End If

        Catch ex As Exception
            ' Constructing GL.Fehlermeldung with the current stack trace and the exception is the
            ' whole handling. The method then returns and neither grid's visibility is changed.
            Dim FMeld As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            cmd011.Dispose()
        End Try
        ' --------------------------------------------

        ' --------------------------------------------
        klso024GRUTable.Rows.Add("0", "Ohne Gruppe")
        ' --------------------------------------------

        For i1 As Integer = 0 To dtKASGEW.Rows.Count - 1

            ' --------------------------------------
            val1 = iBSStr(dtKASGEW.Rows(i1)("NUMMER")).Trim
            ' The group label joins the number and description with a single space. For example,
            ' NUMMER "12" and BEZ1 "Maurer" give the label "12 Maurer".
            val2 = iBSStr(dtKASGEW.Rows(i1)("BEZ1")).Trim
            val2 = val1 & Chr(32) & val2
            klso024GRUTable.Rows.Add(val1, val2)

        Next i1

        ' Einlesen KASLON - Ergebnis in Table "dtKASLON_ALL"
        ' --------------------------------------------
        Dim cmd012 As New OdbcCommand
        cmd012.Parameters.Clear()
        Try
            cmd012.Connection = cnnPGMKAIBS
            ' Uses the wage firm LO_FIRMA and catalogue uk_lo, which differ from the GW_FIRMA used
            ' for groups. The sort by GRUPPE and then BEZ makes each group's items appear
            ' alphabetically within that group.
            cmd012.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY GRUPPE ASC, BEZ ASC"
            cmd012.Parameters.Add("FIRMA", OdbcType.Int).Value = LO_FIRMA
            cmd012.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_lo
            cmd012.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            cmd012.CommandType = CommandType.Text
            daKASLON_ALL.SelectCommand = cmd012

            dtKASLON_ALL = New DataTable
            dtKASLON_ALL.Clear()
            daKASLON_ALL.Fill(dtKASLON_ALL)

            ' At this point the GRU table is already filled, but nothing is bound. XXANZ is hidden
            ' and lozae reset.
            If dtKASLON_ALL.Rows.Count = 0 Then
                lozae = 0
                XXANZ.Hide()
                Exit Sub
            End If

            ' lozae sizes the progress bar to one step per KASLON row. UPB.PerformStep advances it
            ' inside the loop, and L_PB_ANZ("AUS", 0) closes it.
            lozae = dtKASLON_ALL.Rows.Count
            L_PB_ANZ("EIN", lozae)

            For i2 As Integer = 0 To dtKASLON_ALL.Rows.Count - 1

                ' TAG - SORT = 1
                ' --------------------------------------
                UPB.PerformStep()

                ' --------------------------------------
                val1 = iBSStr(dtKASLON_ALL.Rows(i2)("GRUPPE")).Trim
                val2 = iBSStr(dtKASLON_ALL.Rows(i2)("NUMMER")).Trim
                val3 = iBSStr(dtKASLON_ALL.Rows(i2)("BEZ")).Trim
                val4 = iBSStr(dtKASLON_ALL.Rows(i2)("ME")).Trim
                ' The display text becomes the wage number followed by a space and the
                ' description, matching the group label format.
                val3 = val2 & Chr(32) & val3

                ' Items with an empty GRUPPE get "0" so they attach to the "Ohne Gruppe" parent
                ' row that was added before the loop.
                If val1 = "" Then
                    klso024TLTable.Rows.Add("0", val2, val3, val4)
                Else
                    klso024TLTable.Rows.Add(val1, val2, val3, val4)
                End If

            Next i2

            L_PB_ANZ("AUS", 0)

        Catch ex As Exception
            Dim FMeld As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            cmd012.Dispose()
        End Try


        ' Relationen für DataTable anlegen - nach DS.Tables
        ' --------------------------------------------
        Try
            Dim parentGRUColumns11(0) As DataColumn
            Dim childTLColumns11(0) As DataColumn

            ' The tables were created as "GRU" and "TL". These lower-case lookups resolve through
            ' the case-insensitive match that DataTableCollection uses when no exact-case name
            ' exists.
            parentGRUColumns11(0) = klso024DS.Tables("gru").Columns("GNR")
            childTLColumns11(0) = klso024DS.Tables("tl").Columns("GNR")

            ' Adding the relation creates constraints by default: a unique constraint on GRU.GNR
            ' and a foreign key on TL.GNR. Duplicate group numbers, or an item whose GRUPPE has no
            ' KASGEW row, make Relations.Add throw.
            Dim klso024GNR_TNRRelation As New DataRelation("GNR_TNR", _
            parentGRUColumns11, childTLColumns11)
            klso024DS.Relations.Add(klso024GNR_TNRRelation)

        Catch ex As Exception
            ' Falls back to the flat, number-ordered read. Clearing both flags lets other code see
            ' that neither the group view nor the tree view is in effect.
            lotre = False
            logru = False
            L_LO_EIN()
            Exit Sub

        End Try

        'DataSource zuweisen
        '---------------------------------------------------------------
        XXANZ.DataSource = klso024DS
        ' XXANZ shows the DataSet with TL rows nested under their GRU row through the GNR_TNR
        ' relation.
        XXANZ.Show()
        '---------------------------------------------------------------

        ' ----------------------------------------------------------------------
        LOANZ.Hide()

    End Sub

    ''' <summary>
    ''' Re-reads KASLON ordered by wage number into dtKASLON_ALL and adds trimmed display columns to
    ''' it. It binds no grid itself. On an empty result it hides LOANZ and leaves dtKASLON_ALL
    ''' empty, so the tree methods would then build empty tables.
    ''' </summary>
    Private Sub L_LO_EIN()

        ' --------------------------------------------
        ' Einlesen Lohn
        ' --------------------------------------------
        iBS_SetStatusText("Einlesen Lohn aktiv...")
        Me.Refresh()

        ' Einlesen KASLON - Ergebnis in Table "dtKASLON_ALL"
        ' --------------------------------------------

        Dim cmd012 As New OdbcCommand
        cmd012.Parameters.Clear()
        Try
            cmd012.Connection = cnnPGMKAIBS
            ' Sorting by NUMMER puts a short number such as "01" before longer numbers that start
            ' with it, in a character sort. L_LO_TREE2 depends on that order to detect a missing
            ' middle level.
            cmd012.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            cmd012.Parameters.Add("FIRMA", OdbcType.Int).Value = LO_FIRMA
            cmd012.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_lo
            cmd012.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            cmd012.CommandType = CommandType.Text
            daKASLON_ALL.SelectCommand = cmd012

            dtKASLON_ALL = New DataTable
            dtKASLON_ALL.Clear()
            daKASLON_ALL.Fill(dtKASLON_ALL)

            If dtKASLON_ALL.Rows.Count = 0 Then
                lozae = 0
                LOANZ.Hide()
                Exit Sub
            End If

            lozae = dtKASLON_ALL.Rows.Count
            L_PB_ANZ("EIN", lozae)

            ' --------------------------------------------
            dtKASLON_ALL.Columns.Add("OZ", GetType(String))
            ' OZ, BZ and EK are added after Fill, so they are empty until the loop below sets them
            ' for every row.
            dtKASLON_ALL.Columns.Add("BZ", GetType(String))
            dtKASLON_ALL.Columns.Add("EK", GetType(String))
            ' --------------------------------------------

            Dim val4 As Decimal
            Dim lo_akt As Integer : lo_akt = 0

            For i1 As Integer = 0 To dtKASLON_ALL.Rows.Count - 1

                ' TAG - SORT = 1
                ' --------------------------------------
                UPB.PerformStep()
                ' --------------------------------------
                Dim row1 As DataRow = dtKASLON_ALL.Rows(i1)
                Dim lo_max As Integer = dtKASLON_ALL.Rows.Count
                ' --------------------------------------
                row1("OZ") = iBSStr(dtKASLON_ALL.Rows(i1)("NUMMER")).Trim
                row1("BZ") = iBSStr(dtKASLON_ALL.Rows(i1)("BEZ")).Trim
                ' ME and KA are overwritten in place with their trimmed values. This assumes the
                ' SELECT * result contains a KA column; otherwise the assignment throws and lands
                ' in the catch.
                row1("ME") = iBSStr(dtKASLON_ALL.Rows(i1)("ME")).Trim
                row1("KA") = iBSStr(dtKASLON_ALL.Rows(i1)("KA")).Trim
                ' ---
                val4 = iBSDec(dtKASLON_ALL.Rows(i1)("STD"))
                ' For example, STD 1234.5 becomes "1,234.5000" and 0.25 becomes "0.2500". The
                ' separators follow the current culture, and the final "0" in the pattern keeps a
                ' leading zero.
                row1("EK") = val4.ToString("###,###,##0.0000")
                ' A zero rate is shown as an empty cell rather than "0.0000".
                If val4 = 0 Then
                    row1("EK") = ""
                End If

            Next i1

            L_PB_ANZ("AUS", 0)

        Catch ex As Exception
            Dim FMeld As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            cmd012.Dispose()
        End Try
        ' --------------------------------------------

    End Sub

    ''' <summary>
    ''' Builds a two-level tree from the current dtKASLON_ALL by splitting each wage number after
    ''' its first lost1 characters. lost1 is late-bound and converted to Integer by Substring.
    ''' </summary>
    Private Sub L_LO_TREE1(ByVal lost1 As Object)

        Dim val1 As String = ""
        Dim val2 As String = ""
        Dim val04 As Integer = 0

        Try

            ' --------------------------------------------
            Dim klso024DS As New DataSet
            ' --------------------------------------------
            Dim klso024ST1Table As New DataTable
            klso024ST1Table.TableName = "st1"
            klso024ST1Table.Columns.Add("S1", GetType(String))
            klso024ST1Table.Columns.Add("TX", GetType(String))
            klso024ST1Table.Columns.Add("OZ", GetType(String))

            ' DataTable in die Dataset aufnehmen
            klso024DS.Tables.Add(klso024ST1Table)
            ' --------------------------------------------
            Dim klso024POSTable As New DataTable
            klso024POSTable.TableName = "pos"
            klso024POSTable.Columns.Add("S1", GetType(String))
            klso024POSTable.Columns.Add("S0", GetType(String))
            klso024POSTable.Columns.Add("TX", GetType(String))
            klso024POSTable.Columns.Add("OZ", GetType(String))

            ' DataTable in die Dataset aufnehmen
            klso024DS.Tables.Add(klso024POSTable)
            ' --------------------------------------------

            Dim val04_OLD As Integer
            Dim val1_OLD, val2_OLD, val3_OLD, val33 As String
            Dim val4 As Double

            val04_OLD = 0

            ' ----------------------------------------
            For i2 As Integer = 0 To dtKASLON_ALL.Rows.Count - 1
                ' ----------------------------------------
                val1_OLD = iBSStr(dtKASLON_ALL.Rows(i2)("NUMMER")).Trim
                val2_OLD = iBSStr(dtKASLON_ALL.Rows(i2)("BEZ")).Trim
                val3_OLD = val1_OLD & Chr(32) & val2_OLD
                val33 = iBSStr(dtKASLON_ALL.Rows(i2)("ME")).Trim
                val4 = iBSDec(dtKASLON_ALL.Rows(i2)("STD")).ToString("###,###,##0.0000")

                ' With lost1 = 2, "0105" gives prefix "01" and rest "05", and "01" gives prefix
                ' "01" and rest "". A number shorter than lost1, such as "1", makes Substring
                ' throw, which leads to the structure error message.
                val1 = val1_OLD.Substring(0, lost1)
                val04 = val1_OLD.Length
                val2 = val1_OLD.Substring(lost1, val04 - lost1)

                ' A non-empty rest makes the row a position under prefix S1. A number exactly
                ' lost1 long becomes a level-one header. An empty number adds nothing.
                If val2 <> "" Then
                    klso024POSTable.Rows.Add(val1, val2, val3_OLD, val1_OLD)
                    val04_OLD = 0
                ElseIf val1 <> "" Then
                    klso024ST1Table.Rows.Add(val1, val3_OLD, val1_OLD)
                    val04_OLD = 0
                End If
                ' ----------------------------------------

            Next i2
            ' ----------------------------------------

            ' Relationen für DataTable anlegen - nach DS.Tables
            ' --------------------------------------------
            Dim parentST1Columns0(0) As DataColumn
            Dim parentPOSColumns0(0) As DataColumn

            parentST1Columns0(0) = klso024DS.Tables("st1").Columns("S1")
            parentPOSColumns0(0) = klso024DS.Tables("pos").Columns("S1")

            ' S1 must be unique in st1, and every pos.S1 needs a matching st1 row. A position
            ' without a header, or a duplicate header, makes Relations.Add throw, which leads to
            ' the structure error message.
            Dim klso024S1_S0Relation As New DataRelation("S1_S0", _
            parentST1Columns0, parentPOSColumns0)
            klso024DS.Relations.Add(klso024S1_S0Relation)

            ' --------------------------------------------
            ' DataSource zuweisen
            '---------------------------------------------------------------
            XXANZ.DataSource = klso024DS
            ' On success, XXANZ shows the tree and LOANZ is hidden. On failure, both keep their
            ' current visibility.
            XXANZ.Show()
            '---------------------------------------------------------------
            ' DataGrid NICHT zeigen !!!
            '---------------------------------------------------------------
            LOANZ.Hide()

        Catch ex As Exception

            ' iBS.NET - Message "Die Struktur der Lohnnummer ist fehlerhaft!"
            ' ----------------------------------------------------------------------
            ASKText = ""
            ' Every failure in this method, whether from a bad Substring, a constraint or the
            ' binding, is reported as a faulty wage number structure; the exception itself is not
            ' shown.
            PutItemID(ASKText, "T0", "Die Struktur der Lohnnummer ist fehlerhaft!")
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
            ' ----------------------------------------------------------------------
            Exit Sub
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Builds a three-level tree: st2 headers, then st1 headers, then pos rows. The first lost2
    ''' characters form level S2, the next lost1 characters form level S1 and any remainder forms
    ''' S0. The first parameter is therefore the width of the middle segment.
    ''' </summary>
    Private Sub L_LO_TREE2(ByVal lost1 As Object, ByVal lost2 As Object)

        Dim val1 As String = ""
        Dim val2 As String = ""
        Dim val3 As String = ""
        Dim val04 As Integer = 0

        Try

            ' --------------------------------------------
            Dim klso024DS As New DataSet
            ' --------------------------------------------
            Dim klso024ST2Table As New DataTable
            klso024ST2Table.TableName = "st2"
            klso024ST2Table.Columns.Add("S2", GetType(String))
            klso024ST2Table.Columns.Add("TX", GetType(String))
            klso024ST2Table.Columns.Add("OZ", GetType(String))

            ' DataTable in die Dataset aufnehmen
            klso024DS.Tables.Add(klso024ST2Table)
            ' --------------------------------------------
            Dim klso024ST1Table As New DataTable
            klso024ST1Table.TableName = "st1"
            klso024ST1Table.Columns.Add("S2", GetType(String))
            klso024ST1Table.Columns.Add("S1", GetType(String))
            klso024ST1Table.Columns.Add("TX", GetType(String))
            klso024ST1Table.Columns.Add("OZ", GetType(String))

            ' DataTable in die Dataset aufnehmen
            klso024DS.Tables.Add(klso024ST1Table)
            ' --------------------------------------------
            Dim klso024POSTable As New DataTable
            klso024POSTable.TableName = "pos"
            klso024POSTable.Columns.Add("S2", GetType(String))
            klso024POSTable.Columns.Add("S1", GetType(String))
            klso024POSTable.Columns.Add("S0", GetType(String))
            klso024POSTable.Columns.Add("TX", GetType(String))
            klso024POSTable.Columns.Add("OZ", GetType(String))

            ' DataTable in die Dataset aufnehmen
            klso024DS.Tables.Add(klso024POSTable)
            ' --------------------------------------------

            Dim val04_OLD As Integer
            Dim vOZ_OLD, val2_OLD, val3_OLD, val33, val44 As String
            Dim val4 As Double

            val04_OLD = 0

            ' ----------------------------------------
            For i1 As Integer = 0 To dtKASLON_ALL.Rows.Count - 1
                ' ----------------------------------------
                vOZ_OLD = iBSStr(dtKASLON_ALL.Rows(i1)("NUMMER")).Trim
                val2_OLD = iBSStr(dtKASLON_ALL.Rows(i1)("BEZ")).Trim
                val33 = iBSStr(dtKASLON_ALL.Rows(i1)("ME")).Trim
                val4 = iBSDec(dtKASLON_ALL.Rows(i1)("STD")).ToString("###,###,##0.0000")
                val44 = vOZ_OLD & Chr(32) & val2_OLD

                ' With lost2 = 2 and lost1 = 2: "01" yields S2 "01" only, "0102" yields "01"/"02",
                ' and "010203" yields "01"/"02"/"03". A number shorter than lost2 throws here.
                val1 = vOZ_OLD.Substring(0, lost2)
                val04 = vOZ_OLD.Length

                ' If the length is greater than lost2 but less than lost2 + lost1, for example
                ' "013", Substring(2, 2) runs past the end and throws.
                If val04 > lost2 Then
                    ' ---
                    val2 = vOZ_OLD.Substring(lost2, lost1)
                Else
                    val2 = ""
                End If

                ' The remainder is everything after lost2 + lost1 characters, of any length. For
                ' example, "0102034" gives S0 "034".
                If val04 > (lost1 + lost2) Then
                    val3 = vOZ_OLD.Substring(lost2 + lost1, val04 - lost1 - lost2)
                Else
                    val3 = ""
                End If

                If val3 <> "" Then
                    ' val04_OLD is 1 only when the previous row produced an st2 header. For
                    ' example, "01" directly followed by "010203" inserts an st1 row with S2 "01",
                    ' S1 "02", TX "01.02" and OZ "Fehlstufe", so the position has a parent. Later
                    ' positions under the same S2/S1 reuse that row.
                    If val04_OLD = 1 Then
                        klso024ST1Table.Rows.Add(val1, val2, val1 & "." & val2, "Fehlstufe")
                    End If
                    klso024POSTable.Rows.Add(val1, val2, val3, val44, vOZ_OLD)
                    val04_OLD = 0
                ElseIf val2 <> "" Then
                    klso024ST1Table.Rows.Add(val1, val2, val44, vOZ_OLD)
                    val04_OLD = 0
                ElseIf val1 <> "" Then
                    ' Remembers that a level-two header was just added, so a position that follows
                    ' immediately can receive a placeholder middle level. Any other row type
                    ' resets this to 0.
                    klso024ST2Table.Rows.Add(val1, val44, vOZ_OLD)
                    val04_OLD = 1
                End If
                ' ----------------------------------------

            Next i1
            ' ----------------------------------------

            ' --------------------------------------------
            ' --------------------------------------------
            ' Relationen für DataTable anlegen - nach DS.Tables
            ' --------------------------------------------
            Dim parentST2Columns0(0) As DataColumn
            Dim parentST1Columns0(0) As DataColumn
            Dim childPOSColumns0(1) As DataColumn
            Dim parentST1Columns1(1) As DataColumn

            ' S2_S1 requires st2.S2 to be unique and every st1.S2 to exist in st2.
            parentST2Columns0(0) = klso024DS.Tables("st2").Columns("S2")
            parentST1Columns0(0) = klso024DS.Tables("st1").Columns("S2")
            childPOSColumns0(0) = klso024DS.Tables("pos").Columns("S2")

            Dim klso024S2_S1Relation As New DataRelation("S2_S1", _
            parentST2Columns0, parentST1Columns0)
            klso024DS.Relations.Add(klso024S2_S1Relation)

            ' S1_S0 uses the pair (S2, S1), because the same S1 code can occur under different S2
            ' headers. The pair must be unique in st1, and each position's pair must exist there;
            ' otherwise Relations.Add throws.
            parentST1Columns1(0) = klso024DS.Tables("st1").Columns("S2")
            parentST1Columns1(1) = klso024DS.Tables("st1").Columns("S1")
            childPOSColumns0(1) = klso024DS.Tables("pos").Columns("S1")

            Dim klso024S1_S0Relation As New DataRelation("S1_S0", _
            parentST1Columns1, childPOSColumns0)
            klso024DS.Relations.Add(klso024S1_S0Relation)
            ' --------------------------------------------
            ' DataSource zuweisen
            '---------------------------------------------------------------
            XXANZ.DataSource = klso024DS
            XXANZ.Show()
            '---------------------------------------------------------------
            ' DataGrid NICHT zeigen !!!
            '---------------------------------------------------------------
            LOANZ.Hide()

        Catch ex As Exception

            ASKText = ""
            ' Same handling as in L_LO_TREE1: any exception while splitting numbers or building
            ' relations is reported with one fixed message and the method returns.
            PutItemID(ASKText, "T0", "Die Struktur der Lohnnummer ist fehlerhaft!")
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
            Exit Sub
        Finally

        End Try

    End Sub

End Class
