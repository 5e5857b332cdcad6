' Builds the data behind two trees inside a BackgroundWorker DoWork handler: DS_MA from the KASMAT
' material catalog and DS_TL from the KASTL catalog. Each half takes one of two layouts. With
' magru or tlgru set, rows are hung under groups read from KASGEW (TYP "W" for materials, "S" for
' KASTL) through a GRU/TL relation. Otherwise the flat query result is kept and, when level widths
' are set, each NUMMER is cut into st3/st2/st1/pos tables linked by DataRelations. The material
' half runs first, so any Exit Sub in it also skips DS_TL. Problems surface through BatchMeldung,
' matre/tltre or a Fehlermeldung object, and the row counts end up in mazae and tlzae.
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs on the worker thread, yet reads tsm_PR.Checked and tsm_NR.Checked directly. Nothing is
    ''' put into e.Result: every result is written to fields of the class (DS_MA, DS_TL, dtKASGEW,
    ''' dtKASMAT_ALL, dtKASTL_ALL, the counters and flags).
    ''' </summary>
    Private Sub BGW_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork


        ' Set before any work is done and not reset anywhere in this method, not even on the early
        ' exits below.
        StartBatch = True
        ' Cleared so that only messages from this run remain; later steps assign rather than
        ' append, so when several steps fail only the last message is kept.
        BatchMeldung = ""

        ' DataSet.Clear removes the rows of every table already in DS_MA; the tables and relations
        ' themselves stay in the set.
        DS_MA.Clear()

        ' Hierarchie aufbauen:
        '   GRU
        '     TL

        If magru = True Then
            ' Tells, for the current material, whether its group already has a row in tblGRU, so a
            ' group already present is not looked up in KASGEW again.
            Dim gfund As Boolean
            gfund = False

            ' Warengruppen Tabelle anlegen:
            Dim tblGRU As New DataTable
            ' Parent table: GNR is the group key the relation below joins on, and BEZ is the label
            ' built as number plus text.
            tblGRU.TableName = "GRU"
            tblGRU.Columns.Add("GNR", GetType(System.String))
            tblGRU.Columns.Add("BEZ", GetType(System.String))
            DS_MA.Tables.Add(tblGRU)

            ' Materialnummer Tabelle anlegen:
            Dim tblTL As New DataTable
            ' Child table with one row per material, all values stored as strings in the order
            ' GNR, TNR, BEZ, PRE, DIM, VOM that the row arrays below follow; the unit from ME goes
            ' into DIM.
            tblTL.TableName = "TL"
            tblTL.Columns.Add("GNR", GetType(System.String))
            tblTL.Columns.Add("TNR", GetType(System.String))
            tblTL.Columns.Add("BEZ", GetType(System.String))
            tblTL.Columns.Add("PRE", GetType(System.String))
            tblTL.Columns.Add("DIM", GetType(System.String))
            tblTL.Columns.Add("VOM", GetType(System.String))
            DS_MA.Tables.Add(tblTL)


            Dim cmd0 As New Odbc.OdbcCommand
            cmd0.Parameters.Clear()

            Try
                cmd0.Connection = cnnPGMKAIBS
                ' Reads the material groups (TYP "W") of GW_FIRMA; NUMMER > '0' is a character
                ' comparison, so the key "0" reserved below for the no-group row is filtered out
                ' while keys such as "01" pass.
                cmd0.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? " & _
                                    " AND NUMMER > ? ORDER BY NUMMER"
                ' ODBC binds the ? placeholders by position, not by parameter name, so the Add
                ' calls must stay in the order FIRMA, TYP, NUMMER of the SQL text.
                cmd0.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GW_FIRMA
                cmd0.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "W"
                cmd0.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                cmd0.CommandType = CommandType.Text
                daKASGEW.SelectCommand = cmd0
                dtKASGEW = New DataTable
                dtKASGEW.Clear()
                daKASGEW.Fill(dtKASGEW)
                ' With no groups the method stops here with mazae = 0, which also skips the whole
                ' DS_TL part; BatchMeldung stays empty in this case.
                If dtKASGEW.Rows.Count = 0 Then
                    mazae = 0
                    Exit Sub
                End If

            Catch exp As Exception
                ' A failed group query is handed to Fehlermeldung together with the current stack
                ' trace, and the method ends, again skipping DS_TL; the Finally block still
                ' disposes cmd0.
                Dim trace As New StackTrace()
                Dim test As New Fehlermeldung(trace, exp, False, "")
                Exit Sub
            Finally
                If Not cmd0 Is Nothing Then
                    cmd0.Dispose()
                End If
            End Try

            ' Catch-all parent for materials with an empty WG. It has to exist before the relation
            ' is added, because adding the relation checks that every TL.GNR has a matching
            ' GRU.GNR.
            tblGRU.Rows.Add(New Object() {"0", "Ohne Warengruppe"})


            Dim cmd As New Odbc.OdbcCommand

            cmd.Parameters.Clear()

            Try

                cmd.Connection = cnnPGMKAIBS
                ' MA_FIRMA and uk_ma pick company and catalog; rows come sorted by WG and then
                ' KBEZ, so tblTL is filled in that order.
                cmd.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? " & _
                                    "AND NUMMER > ? ORDER BY WG ASC, KBEZ ASC"


                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                cmd.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
                cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                cmd.CommandType = CommandType.Text

                daKASMAT_ALL.SelectCommand = cmd
                dtKASMAT_ALL = New DataTable
                dtKASMAT_ALL.Clear()
                daKASMAT_ALL.Fill(dtKASMAT_ALL)
                ' An empty catalog ends the method with mazae = 0 and skips the DS_TL part.
                If dtKASMAT_ALL.Rows.Count = 0 Then
                    mazae = 0
                    Exit Sub
                End If

                ' mazae counts every material read, including those whose group later turns out to
                ' be missing from KASGEW.
                mazae = dtKASMAT_ALL.Rows.Count

                For lOZ = 0 To dtKASMAT_ALL.Rows.Count - 1

                    ' All values are trimmed, so the group key stored in GNR and compared against
                    ' tblGRU and KASGEW has no leading or trailing blanks.
                    Dim matwg As String = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("WG")).Trim
                    Dim mattl As String = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("NUMMER")).Trim
                    Dim maBEZ As String = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("KBEZ")).Trim
                    Dim maME As String = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("ME")).Trim
                    ' KPREIS_VOM becomes text through the short date pattern "d" of the current
                    ' culture.
                    Dim maDAT As String = iBSDate(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS_VOM")).ToString("d")
                    ' The pattern follows the current culture: 1234.5 becomes "1.234,50" under a
                    ' German culture and "1,234.50" under an English one, and 0 becomes "0,00" or
                    ' "0.00", never an empty string.
                    Dim maPRE As String = iBSDec(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS")).ToString("###,###,##0.00")
                    ' An empty WG files the material under the "0" row added above.
                    If matwg = "" Then
                        ' keine Warengruppe vorhanden
                        tblTL.Rows.Add(New Object() {"0", mattl, maBEZ, maPRE, maME, maDAT})

                    Else
                        ' The material row is added before maBEZ is reused below for the group
                        ' label, so the order of these two steps matters.
                        tblTL.Rows.Add(New Object() {matwg, mattl, maBEZ, maPRE, maME, maDAT})
                        gfund = False
                        ' prüfen ob die Warengruppe im GRU exisitiert:
                        For lOZ1 = 0 To tblGRU.Rows.Count - 1
                            ' Linear search over the groups added so far; gfund becomes True on
                            ' the first match and the search stops there.
                            If tblGRU.Rows(lOZ1).Item("GNR") = matwg Then
                                gfund = True
                                Exit For
                            End If
                        Next
                        If gfund = False Then
                            ' The group is new, so its label comes from KASGEW. The scan does not
                            ' stop at a match, so a NUMMER present twice in dtKASGEW adds two GRU
                            ' rows with the same GNR.
                            For lw = 0 To dtKASGEW.Rows.Count - 1
                                If matwg = iBSStr(dtKASGEW.Rows(lw).Item("NUMMER")).Trim Then
                                    matwg = iBSStr(dtKASGEW.Rows(lw).Item("NUMMER")).Trim
                                    maBEZ = iBSStr(dtKASGEW.Rows(lw).Item("BEZ1")).Trim
                                    ' Example: WG "12" with BEZ1 "Holz" gives the GRU row {"12",
                                    ' "12 Holz"}. If no KASGEW row matches, no GRU row is added
                                    ' for that group, and the relation below cannot be created.
                                    maBEZ = matwg & " " & maBEZ
                                    tblGRU.Rows.Add(New Object() {matwg, maBEZ})
                                End If
                            Next
                        End If
                    End If
                Next

            Catch exp As Exception

                ' Only the message is set; the method goes on and still tries to add the relation
                ' over whatever rows were filled up to the failure.
                BatchMeldung = "Material: Fehler beim Erzeugen der Warengruppen"
            Finally
                If Not cmd Is Nothing Then
                    cmd.Dispose()
                End If
            End Try

            ' die Datarelation anlegen
            Dim TABPARENT_MA() As DataColumn = {DS_MA.Tables("gru").Columns("GNR")}
            ' DataTableCollection lookups ignore case when no two tables differ only by case, so
            ' "gru" and "tl" find the tables named GRU and TL.
            Dim TABCHILD_MA() As DataColumn = {DS_MA.Tables("tl").Columns("GNR")}
            Dim rel1 As DataRelation = New DataRelation("GNR_TNR", TABPARENT_MA, TABCHILD_MA)
            Try
                ' Adding the relation also creates a unique constraint on GRU.GNR and a foreign
                ' key on TL.GNR, and it checks the rows already present. A repeated group key or a
                ' material group without a GRU row therefore throws here, and that only sets
                ' BatchMeldung.
                DS_MA.Relations.Add(rel1)

            Catch exp As Exception
                BatchMeldung = "Fehler beim Erzeugen der Relation 'Warengruppe/Materialnummer'."
            End Try

        Else
            Dim cmd0 As New Odbc.OdbcCommand
            cmd0.Parameters.Clear()

            Try
                cmd0.Connection = cnnPGMKAIBS
                ' Flat layout, ordered by NUMMER; the level split below relies on that order to
                ' meet each header row before its children.
                cmd0.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? " & _
                                    "AND NUMMER > ? ORDER BY NUMMER"
                cmd0.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                cmd0.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
                cmd0.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                cmd0.CommandType = CommandType.Text
                daKASMAT_ALL.SelectCommand = cmd0
                dtKASMAT_ALL = New DataTable
                dtKASMAT_ALL.Clear()
                daKASMAT_ALL.Fill(dtKASMAT_ALL)
                If dtKASMAT_ALL.Rows.Count = 0 Then
                    mazae = 0
                    Exit Sub
                End If

                mazae = dtKASMAT_ALL.Rows.Count
                ' Display columns are appended to the fetched table: OZ gets the trimmed NUMMER,
                ' BZ the trimmed KBEZ and EK the formatted KPREIS, while ME is trimmed in place.
                dtKASMAT_ALL.Columns.Add("OZ", GetType(System.String))
                dtKASMAT_ALL.Columns.Add("BZ", GetType(System.String))
                dtKASMAT_ALL.Columns.Add("EK", GetType(System.String))
                For lOZ = 0 To dtKASMAT_ALL.Rows.Count - 1
                    Dim row As DataRow = dtKASMAT_ALL.Rows(lOZ)
                    Dim LOZAE As Integer = dtKASMAT_ALL.Rows.Count
                    row("OZ") = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("NUMMER")).Trim
                    row("BZ") = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("KBEZ")).Trim
                    row("ME") = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("ME")).Trim
                    row("EK") = iBSDec(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS")).ToString("###,###,##0.00")
                    ' A zero price is shown blank: KPREIS 0 gives EK "", and KPREIS 12.5 gives
                    ' "12,50" under a German culture.
                    If iBSDec(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS")) = 0 Then
                        row("EK") = ""
                    End If
                Next
                ' mast1 = 0 means no level widths are set. matre becomes False, and Exit Try
                ' leaves only the flat dtKASMAT_ALL. Finally still disposes cmd0, and the method
                ' continues with DS_TL.
                If mast1 = 0 Then
                    matre = False
                    Exit Try
                End If

                ' Five- and four-level numbers are not split. The message is set and Exit Sub ends
                ' the method, skipping DS_TL, after Finally has disposed cmd0.
                If mast5 > 0 Then
                    BatchMeldung = "Die Materialnummer hat 5 Stufen!"
                    Exit Sub
                End If
                If mast4 > 0 Then
                    BatchMeldung = "Die Materialnummer hat 4 Stufen!"
                    Exit Sub
                End If

                ' The widest configured level picks the branch: mast3 > 0 gives three levels plus
                ' positions, otherwise mast2 > 0 gives two, otherwise mast1 > 0 gives one.
                If mast3 > 0 Then
                    Dim st3 As String = ""
                    Dim st2 As String = ""
                    Dim st1 As String = ""
                    Dim tst As String = ""
                    Dim sut As Integer = 0
                    Try
                        ' Materialnummer Tabelle anlegen:
                        Dim tblST3 As New DataTable
                        ' Each level table repeats the keys of every level above it (st2 has S3
                        ' and S2, pos has S3, S2, S1 and S0), because the relations below join on
                        ' those composite keys; TX holds the label and OZ the full number.
                        tblST3.TableName = "st3"
                        tblST3.Columns.Add("S3", GetType(System.String))
                        tblST3.Columns.Add("TX", GetType(System.String))
                        tblST3.Columns.Add("OZ", GetType(System.String))
                        DS_MA.Tables.Add(tblST3)
                        ' Materialnummer Tabelle anlegen:
                        Dim tblST2 As New DataTable
                        tblST2.TableName = "st2"
                        tblST2.Columns.Add("S3", GetType(System.String))
                        tblST2.Columns.Add("S2", GetType(System.String))
                        tblST2.Columns.Add("TX", GetType(System.String))
                        tblST2.Columns.Add("OZ", GetType(System.String))
                        DS_MA.Tables.Add(tblST2)
                        ' Materialnummer Tabelle anlegen:
                        Dim tblST1 As New DataTable
                        tblST1.TableName = "st1"
                        tblST1.Columns.Add("S3", GetType(System.String))
                        tblST1.Columns.Add("S2", GetType(System.String))
                        tblST1.Columns.Add("S1", GetType(System.String))
                        tblST1.Columns.Add("TX", GetType(System.String))
                        tblST1.Columns.Add("OZ", GetType(System.String))
                        DS_MA.Tables.Add(tblST1)
                        ' Materialnummer Tabelle anlegen:
                        Dim tblPOS As New DataTable
                        tblPOS.TableName = "pos"
                        tblPOS.Columns.Add("S3", GetType(System.String))
                        tblPOS.Columns.Add("S2", GetType(System.String))
                        tblPOS.Columns.Add("S1", GetType(System.String))
                        tblPOS.Columns.Add("S0", GetType(System.String))
                        tblPOS.Columns.Add("TX", GetType(System.String))
                        tblPOS.Columns.Add("OZ", GetType(System.String))
                        DS_MA.Tables.Add(tblPOS)

                        Dim laststf As Integer = 0
                        ' Each NUMMER goes into at most one of the four tables, chosen by how many
                        ' level segments it fills.
                        For lOZ = 0 To dtKASMAT_ALL.Rows.Count - 1
                            Dim tlnr As String = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("NUMMER")).Trim
                            Dim maBEZ As String = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("KBEZ")).Trim
                            Dim xBEZ As String = maBEZ
                            ' A price prefix is added only when tsm_PR is checked and KPREIS is
                            ' not zero. Example: KPREIS 2.5 with an empty KPREIS_VOM gives "[2,50
                            ' €] Schraube" under a German culture; with a date, the bracket also
                            ' carries " vom " and the date.
                            If tsm_PR.Checked = True And iBSDec(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS")) <> 0 Then
                                If iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS_VOM")).Trim = "" Then
                                    xBEZ = "[" & iBSDec(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS")).ToString("###,###,##0.00") & " €] " & xBEZ
                                Else
                                    xBEZ = "[" & iBSDec(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS")).ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS_VOM")) & "] " & xBEZ
                                End If
                            End If

                            ' The number prefix goes in front of any price prefix, for example
                            ' "0102030001 [2,50 €] Schraube".
                            If tsm_NR.Checked = True Then
                                xBEZ = tlnr & " " & xBEZ
                            End If

                            Dim maME As String = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("ME")).Trim
                            Dim maPRE As Double = iBSDec(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS")).ToString("###,###,##0.00")
                            ' Cuts NUMMER into fixed-width segments. With mast3 = 2, mast2 = 2 and
                            ' mast1 = 2: "01" gives st3 "01"; "0102" adds st2 "02"; "010203" adds
                            ' st1 "03"; "0102030001" also gives tst "0001".
                            st3 = tlnr.Substring(0, mast3)
                            sut = tlnr.Length
                            ' Substring throws when a number ends inside a segment, such as "010"
                            ' with the widths above (Substring(2, 2) on three characters), and
                            ' also when a number is shorter than mast3. The exception lands in the
                            ' catch below, which marks the whole structure as faulty.
                            If sut > mast3 Then
                                st2 = tlnr.Substring(mast3, mast2)
                            Else
                                st2 = ""
                            End If
                            If sut > mast3 + mast2 Then
                                st1 = tlnr.Substring(mast3 + mast2, mast1)
                            Else
                                st1 = ""
                            End If
                            ' Everything after the three level segments is the position part,
                            ' whatever its length.
                            If sut > mast1 + mast2 + mast3 Then
                                tst = tlnr.Substring(mast3 + mast2 + mast1, sut - mast1 - mast2 - mast3)
                            Else
                                tst = ""
                            End If

                            ' laststf remembers a header from the previous number that has no
                            ' child yet: 2 after a level-3 row, 1 after a level-2 row, 0
                            ' otherwise. If a position follows such a header directly, rows marked
                            ' "Fehlstufe" in their OZ column are added first, to tblST2 and tblST1
                            ' after level 3 or to tblST1 after level 2. This depends on ORDER BY NUMMER
                            ' putting a header right before its children. The first position
                            ' resets laststf, so the marker row is written only once per header.
                            If tst <> "" Then
                                ' hier haben wir sogar eine Position
                                If laststf = 2 Then
                                    ' Example: header "01" (laststf = 2) followed directly by
                                    ' "0102030001" adds st2 {01, 02, "01.02", Fehlstufe} and st1
                                    ' {01, 02, 03, "01.02", Fehlstufe}, so the position finds
                                    ' parents for the S2_S1 and S1_S0 relations below.
                                    tblST2.Rows.Add(New Object() {st3, st2, st3 & "." & st2, "Fehlstufe"})
                                    tblST1.Rows.Add(New Object() {st3, st2, st1, st3 & "." & st2, "Fehlstufe"})
                                End If
                                If laststf = 1 Then
                                    tblST1.Rows.Add(New Object() {st3, st2, st1, st3 & "." & st2, "Fehlstufe"})
                                End If
                                ' The position row carries all three segments as keys plus the
                                ' remaining part in S0, with the display label in TX and the full
                                ' number in OZ.
                                tblPOS.Rows.Add(New Object() {st3, st2, st1, tst, xBEZ, tlnr})
                                laststf = 0
                            Else
                                ' No position part: the deepest non-empty segment decides the
                                ' table, and only level-2 and level-3 headers leave laststf
                                ' non-zero.
                                If st1 <> "" Then
                                    tblST1.Rows.Add(New Object() {st3, st2, st1, xBEZ, tlnr})
                                    laststf = 0
                                Else
                                    If st2 <> "" Then
                                        tblST2.Rows.Add(New Object() {st3, st2, xBEZ, tlnr})
                                        laststf = 1
                                    Else
                                        If st3 <> "" Then
                                            tblST3.Rows.Add(New Object() {st3, xBEZ, tlnr})
                                            laststf = 2
                                        End If
                                    End If
                                End If

                            End If
                        Next

                        ' Die Datarelation anlegen
                        Dim TABPARENT_st2() As DataColumn = {DS_MA.Tables("st3").Columns("S3")}
                        ' Relations are added only after all rows exist. Each Add checks that the
                        ' parent key is unique and that every child key has a parent, so a
                        ' repeated header number or a child whose header is missing throws into
                        ' the catch below.
                        Dim TABCHILD_st2() As DataColumn = {DS_MA.Tables("st2").Columns("S3")}
                        Dim rel_s2 As DataRelation = New DataRelation("S3_S2", TABPARENT_st2, TABCHILD_st2)
                        DS_MA.Relations.Add(rel_s2)
                        ' Die Datarelation anlegen
                        Dim TABPARENT_st1() As DataColumn = {DS_MA.Tables("st2").Columns("S3"), DS_MA.Tables("st2").Columns("S2")}
                        Dim TABCHILD_st1() As DataColumn = {DS_MA.Tables("st1").Columns("S3"), DS_MA.Tables("st1").Columns("S2")}
                        Dim rel_s1 As DataRelation = New DataRelation("S2_S1", TABPARENT_st1, TABCHILD_st1)
                        DS_MA.Relations.Add(rel_s1)
                        ' Die Datarelation anlegen
                        Dim TABPARENT_pos() As DataColumn = {DS_MA.Tables("st1").Columns("S3"), DS_MA.Tables("st1").Columns("S2"), DS_MA.Tables("st1").Columns("S1")}
                        Dim TABCHILD_pos() As DataColumn = {DS_MA.Tables("pos").Columns("S3"), DS_MA.Tables("pos").Columns("S2"), DS_MA.Tables("pos").Columns("S1")}
                        Dim rel_pos As DataRelation = New DataRelation("S1_S0", TABPARENT_pos, TABCHILD_pos)
                        ' S1_S0 joins on S3, S2 and S1 together, so a position needs an st1 row
                        ' that matches all three of its segments.
                        DS_MA.Relations.Add(rel_pos)

                    Catch exp As Exception

                        ' Catches both Substring failures from badly sized numbers and failed
                        ' relations; the tables already added to DS_MA stay there.
                        BatchMeldung = "Die Struktur der Materialnummer ist fehlerhaft!."
                        matre = False
                    Finally

                    End Try
                Else
                    ' Two-level variant with keys S2 and S1; the same NUMMER order and the same
                    ' single-table-per-number rule apply.
                    If mast2 > 0 Then
                        Dim st2 As String = ""
                        Dim st1 As String = ""
                        Dim tst As String = ""
                        Dim sut As Integer = 0
                        Try
                            ' Materialnummer Tabelle anlegen:
                            Dim tblST2 As New DataTable
                            tblST2.TableName = "st2"
                            tblST2.Columns.Add("S2", GetType(System.String))
                            tblST2.Columns.Add("TX", GetType(System.String))
                            tblST2.Columns.Add("OZ", GetType(System.String))
                            DS_MA.Tables.Add(tblST2)
                            ' Materialnummer Tabelle anlegen:
                            Dim tblST1 As New DataTable
                            tblST1.TableName = "st1"
                            tblST1.Columns.Add("S2", GetType(System.String))
                            tblST1.Columns.Add("S1", GetType(System.String))
                            tblST1.Columns.Add("TX", GetType(System.String))
                            tblST1.Columns.Add("OZ", GetType(System.String))
                            DS_MA.Tables.Add(tblST1)
                            ' Materialnummer Tabelle anlegen:
                            Dim tblPOS As New DataTable
                            tblPOS.TableName = "pos"
                            tblPOS.Columns.Add("S2", GetType(System.String))
                            tblPOS.Columns.Add("S1", GetType(System.String))
                            tblPOS.Columns.Add("S0", GetType(System.String))
                            tblPOS.Columns.Add("TX", GetType(System.String))
                            tblPOS.Columns.Add("OZ", GetType(System.String))
                            DS_MA.Tables.Add(tblPOS)

                            Dim laststf As Integer = 0
                            For lOZ = 0 To dtKASMAT_ALL.Rows.Count - 1
                                Dim tlnr As String = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("NUMMER")).Trim
                                Dim maBEZ As String = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("KBEZ")).Trim
                                Dim maME As String = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("ME")).Trim
                                Dim maPRE As Double = iBSDec(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS")).ToString("###,###,##0.00")
                                Dim xBEZ As String = maBEZ
                                If tsm_PR.Checked = True And iBSDec(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS")) <> 0 Then
                                    If iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS_VOM")).Trim = "" Then
                                        xBEZ = "[" & iBSDec(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS")).ToString("###,###,##0.00") & " €] " & xBEZ
                                    Else
                                        xBEZ = "[" & iBSDec(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS")).ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS_VOM")) & "] " & xBEZ
                                    End If
                                End If

                                If tsm_NR.Checked = True Then
                                    xBEZ = tlnr & " " & xBEZ
                                End If

                                ' With mast2 = 2 and mast1 = 3: "01" is a level-2 header, "01002"
                                ' a level-1 header and "010020005" a position with tst "0005"; a
                                ' length of 3 or 4 makes Substring(2, 3) throw.
                                st2 = tlnr.Substring(0, mast2)
                                sut = tlnr.Length
                                If sut > mast2 Then
                                    st1 = tlnr.Substring(mast2, mast1)
                                Else
                                    st1 = ""
                                End If
                                If sut > mast1 + mast2 Then
                                    tst = tlnr.Substring(mast2 + mast1, sut - mast1 - mast2)
                                Else
                                    tst = ""
                                End If


                                If tst <> "" Then
                                    ' hier haben wir sogar eine Position
                                    If laststf = 1 Then
                                        ' Only a level-2 header can leave a gap here, so one
                                        ' placeholder st1 row covers it; its TX is st2 & "." &
                                        ' st1, for example "01.002".
                                        tblST1.Rows.Add(New Object() {st2, st1, st2 & "." & st1, "Fehlstufe"})
                                    End If
                                    tblPOS.Rows.Add(New Object() {st2, st1, tst, xBEZ, tlnr})
                                    laststf = 0
                                Else
                                    If st1 <> "" Then
                                        tblST1.Rows.Add(New Object() {st2, st1, xBEZ, tlnr})
                                        laststf = 0
                                    Else
                                        If st2 <> "" Then
                                            tblST2.Rows.Add(New Object() {st2, xBEZ, tlnr})
                                            laststf = 1
                                        End If
                                    End If

                                End If
                            Next

                            ' Die Datarelation anlegen
                            Dim TABPARENT_st1() As DataColumn = {DS_MA.Tables("st2").Columns("S2")}
                            Dim TABCHILD_st1() As DataColumn = {DS_MA.Tables("st1").Columns("S2")}
                            Dim rel_s1 As DataRelation = New DataRelation("S2_S1", TABPARENT_st1, TABCHILD_st1)
                            ' Same checks as in the three-level case: S2 unique in st2, the pair
                            ' (S2, S1) unique in st1, and a parent for every child key.
                            DS_MA.Relations.Add(rel_s1)
                            ' Die Datarelation anlegen
                            Dim TABPARENT_pos() As DataColumn = {DS_MA.Tables("st1").Columns("S2"), DS_MA.Tables("st1").Columns("S1")}
                            Dim TABCHILD_pos() As DataColumn = {DS_MA.Tables("pos").Columns("S2"), DS_MA.Tables("pos").Columns("S1")}
                            Dim rel_pos As DataRelation = New DataRelation("S1_S0", TABPARENT_pos, TABCHILD_pos)
                            DS_MA.Relations.Add(rel_pos)


                        Catch exp As Exception

                            BatchMeldung = "Die Struktur der Materialnummer ist fehlerhaft!."
                            matre = False
                        Finally

                        End Try
                    Else
                        ' One level: NUMMER is split once at mast1. No placeholder rows are
                        ' written here, so a position whose st1 header is missing makes S1_S0
                        ' fail.
                        If mast1 > 0 Then

                            Dim st1 As String = ""
                            Dim tstnr As String = ""
                            Dim sut As Integer = 0
                            Try
                                ' Materialnummer Tabelle anlegen:
                                Dim tblST1 As New DataTable
                                tblST1.TableName = "st1"
                                tblST1.Columns.Add("S1", GetType(System.String))
                                tblST1.Columns.Add("TX", GetType(System.String))
                                tblST1.Columns.Add("OZ", GetType(System.String))
                                DS_MA.Tables.Add(tblST1)
                                ' Materialnummer Tabelle anlegen:
                                Dim tblPOS As New DataTable
                                tblPOS.TableName = "pos"
                                tblPOS.Columns.Add("S1", GetType(System.String))
                                tblPOS.Columns.Add("S0", GetType(System.String))
                                tblPOS.Columns.Add("TX", GetType(System.String))
                                tblPOS.Columns.Add("OZ", GetType(System.String))
                                DS_MA.Tables.Add(tblPOS)

                                Dim laststf As Integer = 0
                                For lOZ = 0 To dtKASMAT_ALL.Rows.Count - 1
                                    Dim tlnr As String = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("NUMMER")).Trim
                                    Dim maBEZ As String = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("KBEZ")).Trim
                                    Dim xBEZ As String = maBEZ
                                    If tsm_PR.Checked = True And iBSDec(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS")) <> 0 Then
                                        If iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS_VOM")).Trim = "" Then
                                            xBEZ = "[" & iBSDec(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS")).ToString("###,###,##0.00") & " €] " & xBEZ
                                        Else
                                            xBEZ = "[" & iBSDec(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS")).ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS_VOM")) & "] " & xBEZ
                                        End If
                                    End If

                                    If tsm_NR.Checked = True Then
                                        xBEZ = tlnr & " " & xBEZ
                                    End If
                                    Dim maME As String = iBSStr(dtKASMAT_ALL.Rows(lOZ).Item("ME")).Trim
                                    Dim maPRE As Double = iBSDec(dtKASMAT_ALL.Rows(lOZ).Item("KPREIS")).ToString("###,###,##0.00")

                                    st1 = tlnr.Substring(0, mast1)
                                    sut = tlnr.Length
                                    ' The rest after mast1 characters is the position part. With
                                    ' mast1 = 3, "100" is a header and "1000012" a position with
                                    ' S0 "0012"; a number shorter than mast1 throws.
                                    tstnr = tlnr.Substring(mast1, sut - mast1)

                                    If tstnr <> "" Then
                                        tblPOS.Rows.Add(New Object() {st1, tstnr, xBEZ, tlnr})
                                        laststf = 0
                                    Else
                                        If st1 <> "" Then
                                            tblST1.Rows.Add(New Object() {st1, xBEZ, tlnr})
                                            laststf = 0
                                        End If
                                    End If
                                Next

                                ' Die Datarelation anlegen
                                Dim TABPARENT_pos() As DataColumn = {DS_MA.Tables("st1").Columns("S1")}
                                Dim TABCHILD_pos() As DataColumn = {DS_MA.Tables("pos").Columns("S1")}
                                Dim rel_pos As DataRelation = New DataRelation("S1_S0", TABPARENT_pos, TABCHILD_pos)
                                ' Requires unique S1 values in st1, so a header number that
                                ' appears twice in KASMAT makes this Add throw.
                                DS_MA.Relations.Add(rel_pos)


                            Catch exp As Exception

                                BatchMeldung = "Die Struktur der Materialnummer ist fehlerhaft!."
                                matre = False
                            Finally

                            End Try
                        End If
                    End If
                End If

            Catch ex As Exception

                ' A failure of the KASMAT query or of the flat-column step goes to Fehlermeldung
                ' and ends the method, so DS_TL is not built.
                Dim trace As New StackTrace()

                Dim test As New Fehlermeldung(trace, ex, False, "")


                Exit Sub
            Finally
                ' Runs on every way out of the Try, including Exit Try and Exit Sub.
                If Not cmd0 Is Nothing Then
                    cmd0.Dispose()
                End If
            End Try

        End If

        ' Hierarchie aufbauen:
        '   GRU
        '     TL

        DS_TL.Clear()

        ' The same two layouts for the KASTL catalog, chosen by tlgru and written into DS_TL;
        ' DS_TL has just been emptied in the same way as DS_MA.
        If tlgru = True Then

            Dim tblGRU As New DataTable
            tblGRU.TableName = "GRU"
            tblGRU.Columns.Add("GNR", GetType(System.String))
            tblGRU.Columns.Add("BEZ", GetType(System.String))
            DS_TL.Tables.Add(tblGRU)
            ' Teilleistungsnummer Tabelle anlegen:
            Dim tblTL As New DataTable
            ' Column order GNR, TNR, BEZ, DIM, STD, KOS matches the arrays added below: the unit
            ' goes under DIM, followed by the formatted STD and KOS values.
            tblTL.TableName = "TL"
            tblTL.Columns.Add("GNR", GetType(System.String))
            tblTL.Columns.Add("TNR", GetType(System.String))
            tblTL.Columns.Add("BEZ", GetType(System.String))
            tblTL.Columns.Add("DIM", GetType(System.String))
            tblTL.Columns.Add("STD", GetType(System.String))
            tblTL.Columns.Add("KOS", GetType(System.String))
            DS_TL.Tables.Add(tblTL)
            Dim cmd0 As New Odbc.OdbcCommand
            cmd0.Parameters.Clear()

            Try
                cmd0.Connection = cnnPGMKAIBS
                ' TYP "S" selects this catalog's groups from the same KASGEW table, again for
                ' GW_FIRMA.
                cmd0.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? " & _
                                    " AND NUMMER > ? ORDER BY NUMMER"
                cmd0.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GW_FIRMA
                cmd0.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "S"
                cmd0.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                cmd0.CommandType = CommandType.Text
                daKASGEW.SelectCommand = cmd0
                dtKASGEW = New DataTable
                dtKASGEW.Clear()
                daKASGEW.Fill(dtKASGEW)
                ' Unlike the material side, an empty group list sets a message before ending the
                ' method.
                If dtKASGEW.Rows.Count = 0 Then
                    BatchMeldung = "Keine TL Gruppen vorhanden!"
                    tlzae = 0
                    Exit Sub
                End If

            Catch exp As Exception
                Dim trace As New StackTrace()
                Dim test As New Fehlermeldung(trace, exp, False, "")
                Exit Sub
            Finally
                If Not cmd0 Is Nothing Then
                    cmd0.Dispose()
                End If
            End Try


            ' All groups are added up front, used or not, so no per-row search is needed as on the
            ' material side. The "0" row cannot collide with a KASGEW key, because NUMMER > '0'
            ' filters that key out.
            tblGRU.Rows.Add(New Object() {"0", "Ohne Gruppe"})

            For lw = 0 To dtKASGEW.Rows.Count - 1
                Dim tllnr As String = iBSStr(dtKASGEW.Rows(lw).Item("NUMMER")).Trim
                Dim maBEZ As String = iBSStr(dtKASGEW.Rows(lw).Item("BEZ1")).Trim
                maBEZ = tllnr & " " & maBEZ
                tblGRU.Rows.Add(New Object() {tllnr, maBEZ})
            Next

            Dim cmd As New Odbc.OdbcCommand

            cmd.Parameters.Clear()

            Try

                cmd.Connection = cnnPGMKAIBS
                ' Ordered by NUMMER only, so within a group the TL rows follow number order.
                cmd.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? " & _
                                    "AND NUMMER > ? ORDER BY NUMMER ASC"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
                cmd.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_tl
                cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"

                cmd.CommandType = CommandType.Text
                ' Sortierung nach TL: Stammleistung, Untervariante

                daKASTL_ALL.SelectCommand = cmd

                dtKASTL_ALL = New DataTable
                dtKASTL_ALL.Clear()

                daKASTL_ALL.Fill(dtKASTL_ALL)

                ' An empty catalog names uk_tl in the message, sets tlzae = 0 and ends the method.
                If dtKASTL_ALL.Rows.Count = 0 Then
                    BatchMeldung = "Keine Teilleistungen im Katalog '" & uk_tl & "' vorhanden!"
                    tlzae = 0
                    Exit Sub
                End If

                Dim tlgr As String = ""
                Dim tlnr As String = ""
                Dim tlbz As String = ""
                Dim tlme As String = ""
                Dim tlpr As String = ""
                Dim ktos As String = ""

                tlzae = dtKASTL_ALL.Rows.Count

                For lOZ = 0 To dtKASTL_ALL.Rows.Count - 1

                    tlgr = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("GRUPPE")).Trim
                    tlnr = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("NUMMER")).Trim
                    tlbz = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("BEZ")).Trim
                    tlme = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("ME")).Trim
                    ' STD and KOS are stored as formatted text, using the same culture-dependent
                    ' pattern as the material prices.
                    tlpr = iBSDec(dtKASTL_ALL.Rows(lOZ).Item("STD")).ToString("###,###,##0.00")
                    ' The zero test compares text, so it blanks the value only where the current
                    ' culture formats zero as "0,00"; under a culture with a decimal point, "0.00"
                    ' stays visible.
                    If tlpr = "0,00" Then tlpr = ""
                    ktos = iBSDec(dtKASTL_ALL.Rows(lOZ).Item("KOS")).ToString("###,###,##0.00")
                    If ktos = "0,00" Then ktos = ""
                    ' An empty GRUPPE files the row under the "0" group.
                    If tlgr = "" Then
                        ' keine Gruppe vorhanden
                        tblTL.Rows.Add(New Object() {"0", tlnr, tlbz, tlme, tlpr, ktos})

                    Else
                        tblTL.Rows.Add(New Object() {tlgr, tlnr, tlbz, tlme, tlpr, ktos})

                    End If
                Next

            Catch exp As Exception

                ' Only the message is set; the relation below is still attempted.
                BatchMeldung = "Die Struktur der TL-Nummer ist fehlerhaft!"
            Finally
                If Not cmd Is Nothing Then
                    cmd.Dispose()
                End If
            End Try

            ' die Datarelation anlegen
            Dim TABPARENT_MA() As DataColumn = {DS_TL.Tables("gru").Columns("GNR")}
            Dim TABCHILD_MA() As DataColumn = {DS_TL.Tables("tl").Columns("GNR")}
            Dim rel1 As DataRelation = New DataRelation("GNR_TNR", TABPARENT_MA, TABCHILD_MA)
            ' This Add is not wrapped in a Try. A GRUPPE with no KASGEW row, or a repeated group
            ' key, makes it throw out of DoWork, and BackgroundWorker then reports the exception
            ' through e.Error of RunWorkerCompleted.
            DS_TL.Relations.Add(rel1)

        Else
            Dim cmd0 As New Odbc.OdbcCommand
            cmd0.Parameters.Clear()

            Try

                cmd0.Connection = cnnPGMKAIBS
                ' Flat layout for KASTL, ordered by NUMMER as the level split below requires.
                cmd0.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? " & _
                                        "AND NUMMER > ? ORDER BY NUMMER"


                cmd0.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
                cmd0.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_tl
                cmd0.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"

                cmd0.CommandType = CommandType.Text
                ' Sortierung nach TL: Stammleistung, Untervariante

                daKASTL_ALL.SelectCommand = cmd0

                dtKASTL_ALL = New DataTable
                dtKASTL_ALL.Clear()

                daKASTL_ALL.Fill(dtKASTL_ALL)

                If dtKASTL_ALL.Rows.Count = 0 Then
                    BatchMeldung = "Keine Teilleistungen im Katalog '" & uk_tl & "' vorhanden!"
                    tlzae = 0
                    Exit Sub
                End If

                tlzae = dtKASTL_ALL.Rows.Count
                ' Same display columns as on the material side, except that EK comes from KOS; a
                ' zero KOS gives an empty EK.
                dtKASTL_ALL.Columns.Add("OZ", GetType(System.String))
                dtKASTL_ALL.Columns.Add("BZ", GetType(System.String))
                dtKASTL_ALL.Columns.Add("EK", GetType(System.String))
                For lOZ = 0 To dtKASTL_ALL.Rows.Count - 1
                    Dim row As DataRow = dtKASTL_ALL.Rows(lOZ)
                    Dim LOZAE As Integer = dtKASTL_ALL.Rows.Count
                    row("OZ") = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("NUMMER")).Trim
                    row("BZ") = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("BEZ")).Trim
                    row("ME") = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("ME")).Trim
                    row("EK") = iBSDec(dtKASTL_ALL.Rows(lOZ).Item("KOS")).ToString("###,###,##0.00")
                    If iBSDec(dtKASTL_ALL.Rows(lOZ).Item("KOS")) = 0 Then
                        row("EK") = ""
                    End If
                Next
                ' tlst1 = 0 means no levels: tltre becomes False and Exit Try leaves only
                ' dtKASTL_ALL, after Finally has disposed cmd0.
                If tlst1 = 0 Then
                    tltre = False
                    Exit Try
                End If

                ' Four or five levels end the method with a message.
                If tlst5 > 0 Then
                    BatchMeldung = "Die Stamm-TLnummer hat 5 Stufen!"
                    Exit Sub
                End If
                If tlst4 > 0 Then
                    BatchMeldung = "Die Stamm-TLnummer hat 4 Stufen!"
                    Exit Sub
                End If

                ' Three-level split as for materials, driven by tlst3, tlst2 and tlst1 and written
                ' into DS_TL.
                If tlst3 > 0 Then
                    Dim st3 As String = ""
                    Dim st2 As String = ""
                    Dim st1 As String = ""
                    Dim tst As String = ""
                    Dim sut As Integer = 0
                    Try
                        ' TL-Nummer Tabelle anlegen:
                        Dim tblST3 As New DataTable
                        tblST3.TableName = "st3"
                        tblST3.Columns.Add("S3", GetType(System.String))
                        tblST3.Columns.Add("TX", GetType(System.String))
                        tblST3.Columns.Add("OZ", GetType(System.String))
                        DS_TL.Tables.Add(tblST3)
                        ' TL-Nummer Tabelle anlegen:
                        Dim tblST2 As New DataTable
                        tblST2.TableName = "st2"
                        tblST2.Columns.Add("S3", GetType(System.String))
                        tblST2.Columns.Add("S2", GetType(System.String))
                        tblST2.Columns.Add("TX", GetType(System.String))
                        tblST2.Columns.Add("OZ", GetType(System.String))
                        DS_TL.Tables.Add(tblST2)
                        ' TL-Nummer Tabelle anlegen:
                        Dim tblST1 As New DataTable
                        tblST1.TableName = "st1"
                        tblST1.Columns.Add("S3", GetType(System.String))
                        tblST1.Columns.Add("S2", GetType(System.String))
                        tblST1.Columns.Add("S1", GetType(System.String))
                        tblST1.Columns.Add("TX", GetType(System.String))
                        tblST1.Columns.Add("OZ", GetType(System.String))
                        DS_TL.Tables.Add(tblST1)
                        ' TL-Nummer Tabelle anlegen:
                        Dim tblPOS As New DataTable
                        tblPOS.TableName = "pos"
                        tblPOS.Columns.Add("S3", GetType(System.String))
                        tblPOS.Columns.Add("S2", GetType(System.String))
                        tblPOS.Columns.Add("S1", GetType(System.String))
                        tblPOS.Columns.Add("S0", GetType(System.String))
                        tblPOS.Columns.Add("TX", GetType(System.String))
                        tblPOS.Columns.Add("OZ", GetType(System.String))
                        DS_TL.Tables.Add(tblPOS)

                        Dim laststf As Integer = 0
                        For lOZ = 0 To dtKASTL_ALL.Rows.Count - 1
                            Dim tlnr As String = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("NUMMER")).Trim
                            Dim maBEZ As String = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("BEZ")).Trim
                            Dim xBEZ As String
                            ' Labels here carry only the optional number prefix; tsm_PR plays no
                            ' part for this catalog.
                            If tsm_NR.Checked = True Then
                                xBEZ = tlnr & " " & maBEZ
                            Else
                                xBEZ = maBEZ
                            End If
                            Dim maME As String = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("ME")).Trim
                            Dim maPRE As Double = iBSDec(dtKASTL_ALL.Rows(lOZ).Item("KOS")).ToString("###,###,##0.00")
                            ' Same segment rules as for materials. With tlst3 = 1, tlst2 = 2 and
                            ' tlst1 = 2: "3" is a level-3 header, "312" level 2, "31204" level 1
                            ' and "31204010" a position with tst "010"; a length that ends inside
                            ' a segment throws.
                            st3 = tlnr.Substring(0, tlst3)
                            sut = tlnr.Length
                            If sut > tlst3 Then
                                st2 = tlnr.Substring(tlst3, tlst2)
                            Else
                                st2 = ""
                            End If
                            If sut > tlst3 + tlst2 Then
                                st1 = tlnr.Substring(tlst3 + tlst2, tlst1)
                            Else
                                st1 = ""
                            End If
                            If sut > tlst1 + tlst2 + tlst3 Then
                                tst = tlnr.Substring(tlst3 + tlst2 + tlst1, sut - tlst1 - tlst2 - tlst3)
                            Else
                                tst = ""
                            End If

                            ' Placeholder rows follow the same laststf rules as the material
                            ' split, keyed by the segments of the position itself.
                            If tst <> "" Then
                                ' hier haben wir sogar eine Position
                                If laststf = 2 Then
                                    tblST2.Rows.Add(New Object() {st3, st2, st3 & "." & st2, "Fehlstufe"})
                                    tblST1.Rows.Add(New Object() {st3, st2, st1, st3 & "." & st2, "Fehlstufe"})
                                End If
                                If laststf = 1 Then
                                    tblST1.Rows.Add(New Object() {st3, st2, st1, st3 & "." & st2, "Fehlstufe"})
                                End If
                                tblPOS.Rows.Add(New Object() {st3, st2, st1, tst, xBEZ, tlnr})
                                laststf = 0
                            Else
                                If st1 <> "" Then
                                    tblST1.Rows.Add(New Object() {st3, st2, st1, xBEZ, tlnr})
                                    laststf = 0
                                Else
                                    If st2 <> "" Then
                                        tblST2.Rows.Add(New Object() {st3, st2, xBEZ, tlnr})
                                        laststf = 1
                                    Else
                                        If st3 <> "" Then
                                            tblST3.Rows.Add(New Object() {st3, xBEZ, tlnr})
                                            laststf = 2
                                        End If
                                    End If
                                End If

                            End If
                        Next

                        ' Die Datarelation anlegen
                        Dim TABPARENT_st2() As DataColumn = {DS_TL.Tables("st3").Columns("S3")}
                        ' A failed Add lands in the catch below, which sets tltre to False along
                        ' with the message.
                        Dim TABCHILD_st2() As DataColumn = {DS_TL.Tables("st2").Columns("S3")}
                        Dim rel_s2 As DataRelation = New DataRelation("S3_S2", TABPARENT_st2, TABCHILD_st2)
                        DS_TL.Relations.Add(rel_s2)
                        ' Die Datarelation anlegen
                        Dim TABPARENT_st1() As DataColumn = {DS_TL.Tables("st2").Columns("S3"), DS_TL.Tables("st2").Columns("S2")}
                        Dim TABCHILD_st1() As DataColumn = {DS_TL.Tables("st1").Columns("S3"), DS_TL.Tables("st1").Columns("S2")}
                        Dim rel_s1 As DataRelation = New DataRelation("S2_S1", TABPARENT_st1, TABCHILD_st1)
                        DS_TL.Relations.Add(rel_s1)
                        ' Die Datarelation anlegen
                        Dim TABPARENT_pos() As DataColumn = {DS_TL.Tables("st1").Columns("S3"), DS_TL.Tables("st1").Columns("S2"), DS_TL.Tables("st1").Columns("S1")}
                        Dim TABCHILD_pos() As DataColumn = {DS_TL.Tables("pos").Columns("S3"), DS_TL.Tables("pos").Columns("S2"), DS_TL.Tables("pos").Columns("S1")}
                        Dim rel_pos As DataRelation = New DataRelation("S1_S0", TABPARENT_pos, TABCHILD_pos)
                        DS_TL.Relations.Add(rel_pos)

                    Catch exp As Exception

                        BatchMeldung = "Die Struktur der TL-Nummer ist fehlerhaft!"
                        tltre = False
                    Finally

                    End Try
                Else
                    ' Two-level variant for KASTL: a position directly after a level-2 header gets
                    ' one placeholder st1 row, with TX st2 & "." & st1.
                    If tlst2 > 0 Then
                        Dim st2 As String = ""
                        Dim st1 As String = ""
                        Dim tst As String = ""
                        Dim sut As Integer = 0
                        Try
                            ' TL-Nummer Tabelle anlegen:
                            Dim tblST2 As New DataTable
                            tblST2.TableName = "st2"
                            tblST2.Columns.Add("S2", GetType(System.String))
                            tblST2.Columns.Add("TX", GetType(System.String))
                            tblST2.Columns.Add("OZ", GetType(System.String))
                            DS_TL.Tables.Add(tblST2)
                            ' TL-Nummer Tabelle anlegen:
                            Dim tblST1 As New DataTable
                            tblST1.TableName = "st1"
                            tblST1.Columns.Add("S2", GetType(System.String))
                            tblST1.Columns.Add("S1", GetType(System.String))
                            tblST1.Columns.Add("TX", GetType(System.String))
                            tblST1.Columns.Add("OZ", GetType(System.String))
                            DS_TL.Tables.Add(tblST1)
                            ' TL-Nummer Tabelle anlegen:
                            Dim tblPOS As New DataTable
                            tblPOS.TableName = "pos"
                            tblPOS.Columns.Add("S2", GetType(System.String))
                            tblPOS.Columns.Add("S1", GetType(System.String))
                            tblPOS.Columns.Add("S0", GetType(System.String))
                            tblPOS.Columns.Add("TX", GetType(System.String))
                            tblPOS.Columns.Add("OZ", GetType(System.String))
                            DS_TL.Tables.Add(tblPOS)

                            Dim laststf As Integer = 0
                            For lOZ = 0 To dtKASTL_ALL.Rows.Count - 1
                                Dim tlnr As String = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("NUMMER")).Trim
                                Dim maBEZ As String = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("BEZ")).Trim
                                Dim maME As String = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("ME")).Trim
                                Dim maPRE As Double = iBSDec(dtKASTL_ALL.Rows(lOZ).Item("KOS")).ToString("###,###,##0.00")
                                Dim xBEZ As String
                                If tsm_NR.Checked = True Then
                                    xBEZ = tlnr & " " & maBEZ
                                Else
                                    xBEZ = maBEZ
                                End If
                                st2 = tlnr.Substring(0, tlst2)
                                sut = tlnr.Length
                                If sut > tlst2 Then
                                    st1 = tlnr.Substring(tlst2, tlst1)
                                Else
                                    st1 = ""
                                End If
                                If sut > tlst1 + tlst2 Then
                                    tst = tlnr.Substring(tlst2 + tlst1, sut - tlst1 - tlst2)
                                Else
                                    tst = ""
                                End If


                                If tst <> "" Then
                                    ' hier haben wir sogar eine Position
                                    If laststf = 1 Then
                                        tblST1.Rows.Add(New Object() {st2, st1, st2 & "." & st1, "Fehlstufe"})
                                    End If
                                    tblPOS.Rows.Add(New Object() {st2, st1, tst, xBEZ, tlnr})
                                    laststf = 0
                                Else
                                    If st1 <> "" Then
                                        tblST1.Rows.Add(New Object() {st2, st1, xBEZ, tlnr})
                                        laststf = 0
                                    Else
                                        If st2 <> "" Then
                                            tblST2.Rows.Add(New Object() {st2, xBEZ, tlnr})
                                            laststf = 1
                                        End If
                                    End If

                                End If
                            Next

                            ' Die Datarelation anlegen
                            Dim TABPARENT_st1() As DataColumn = {DS_TL.Tables("st2").Columns("S2")}
                            Dim TABCHILD_st1() As DataColumn = {DS_TL.Tables("st1").Columns("S2")}
                            Dim rel_s1 As DataRelation = New DataRelation("S2_S1", TABPARENT_st1, TABCHILD_st1)
                            DS_TL.Relations.Add(rel_s1)
                            ' Die Datarelation anlegen
                            Dim TABPARENT_pos() As DataColumn = {DS_TL.Tables("st1").Columns("S2"), DS_TL.Tables("st1").Columns("S1")}
                            Dim TABCHILD_pos() As DataColumn = {DS_TL.Tables("pos").Columns("S2"), DS_TL.Tables("pos").Columns("S1")}
                            Dim rel_pos As DataRelation = New DataRelation("S1_S0", TABPARENT_pos, TABCHILD_pos)
                            DS_TL.Relations.Add(rel_pos)


                        Catch exp As Exception

                            BatchMeldung = "Die Struktur der TL-Nummer ist fehlerhaft!"
                            tltre = False
                        Finally

                        End Try
                    Else
                        ' Single level with no placeholder rows: each position needs an st1 row
                        ' with the same first tlst1 characters for S1_S0 to be added.
                        If tlst1 > 0 Then

                            Dim st1 As String = ""
                            Dim tstnr As String = ""
                            Dim sut As Integer = 0
                            Try
                                ' TL-Nummer Tabelle anlegen:
                                Dim tblST1 As New DataTable
                                tblST1.TableName = "st1"
                                tblST1.Columns.Add("S1", GetType(System.String))
                                tblST1.Columns.Add("TX", GetType(System.String))
                                tblST1.Columns.Add("OZ", GetType(System.String))
                                DS_TL.Tables.Add(tblST1)
                                ' TL-Nummer Tabelle anlegen:
                                Dim tblPOS As New DataTable
                                tblPOS.TableName = "pos"
                                tblPOS.Columns.Add("S1", GetType(System.String))
                                tblPOS.Columns.Add("S0", GetType(System.String))
                                tblPOS.Columns.Add("TX", GetType(System.String))
                                tblPOS.Columns.Add("OZ", GetType(System.String))
                                DS_TL.Tables.Add(tblPOS)

                                Dim laststf As Integer = 0
                                For lOZ = 0 To dtKASTL_ALL.Rows.Count - 1
                                    Dim tlnr As String = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("NUMMER")).Trim
                                    Dim maBEZ As String = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("BEZ")).Trim
                                    Dim xBEZ As String
                                    If tsm_NR.Checked = True Then
                                        xBEZ = tlnr & " " & maBEZ
                                    Else
                                        xBEZ = maBEZ
                                    End If
                                    Dim maME As String = iBSStr(dtKASTL_ALL.Rows(lOZ).Item("ME")).Trim
                                    Dim maPRE As Double = iBSDec(dtKASTL_ALL.Rows(lOZ).Item("KOS")).ToString("###,###,##0.00")

                                    st1 = tlnr.Substring(0, tlst1)
                                    sut = tlnr.Length
                                    ' Example with tlst1 = 2: "12" leaves an empty rest and lands
                                    ' in st1, and "12005" lands in pos with S0 "005"; a number
                                    ' shorter than tlst1 throws.
                                    tstnr = tlnr.Substring(tlst1, sut - tlst1)

                                    If tstnr <> "" Then
                                        tblPOS.Rows.Add(New Object() {st1, tstnr, xBEZ, tlnr})
                                        laststf = 0
                                    Else
                                        If st1 <> "" Then
                                            tblST1.Rows.Add(New Object() {st1, xBEZ, tlnr})
                                            laststf = 0
                                        End If
                                    End If
                                Next

                                ' Die Datarelation anlegen
                                Dim TABPARENT_pos() As DataColumn = {DS_TL.Tables("st1").Columns("S1")}
                                Dim TABCHILD_pos() As DataColumn = {DS_TL.Tables("pos").Columns("S1")}
                                Dim rel_pos As DataRelation = New DataRelation("S1_S0", TABPARENT_pos, TABCHILD_pos)
                                ' Requires unique S1 values in st1, so a header number that
                                ' appears twice in KASTL makes this Add throw into the catch
                                ' below.
                                DS_TL.Relations.Add(rel_pos)


                            Catch exp As Exception

                                BatchMeldung = "Die Struktur der TL-Nummer ist fehlerhaft!"
                                tltre = False
                            Finally

                            End Try
                        End If
                    End If
                End If

            Catch ex As Exception

                ' A failed KASTL query or flat-column step goes to Fehlermeldung and ends the
                ' method; Finally still disposes cmd0.
                Dim trace As New StackTrace()

                Dim test As New Fehlermeldung(trace, ex, False, "")


                Exit Sub
            Finally
                If Not cmd0 Is Nothing Then
                    cmd0.Dispose()
                End If
            End Try

        End If

    End Sub

End Class
