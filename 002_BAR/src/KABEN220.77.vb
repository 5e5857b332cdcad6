' Builds two in-memory catalogues on a background worker: materials from KASMAT into DS_MA, then
' Teilleistungen from KASTL into DS_TL. Each catalogue takes one of two shapes. With magru or
' tlgru set it is a flat group/item pair joined on GNR. Otherwise it is a tree of up to three
' stages, cut from the left of the item number by the widths mast1–mast3 or tlst1–tlst3. Both
' halves use the connection cnnPGMKAIBS and adapters and tables held on the form, and they report
' most problems by writing BatchMeldung, mazae or tlzae rather than by throwing. The material half
' runs first, and several of its exits return before the TL half is even reset. In the tree shapes
' the rows arrive sorted by number, and a small state variable inserts placeholder parents so the
' DataRelations added afterwards find a parent for every child.
Imports BAR.BAR_Modul
Imports GL
Imports Aloaha_ZUGFeRD
Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Report.Text
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs on the BackgroundWorker thread and only fills DataSets and form fields. magru and tlgru
    ''' choose flat or tree layout, and the stage widths are only read here, so they must already
    ''' hold their values when the worker starts.
    ''' </summary>
    Private Sub BGW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork
        StartBatch = True
        ' Cleared so a message found after the run belongs to this run. Most failure paths below
        ' write a German text into it, but the empty-group exit and the Fehlermeldung handlers
        ' leave it empty.
        BatchMeldung = ""

        ' DataSet.Clear removes rows only; Reset also removes the tables and relations of a previous run.
        DS_MA.Clear()
        DS_MA.Reset()

        ' Flat material layout: table GRU holds one row per used Warengruppe, and table TL holds
        ' one row per material. The two are joined on GNR by the relation GNR_TNR.
        If magru Then
            ' Set while scanning tblGRU to record whether the current material's group row already
            ' exists.
            Dim pos As Boolean

            ' GRU (Warengruppe) Daten
            Dim tblGRU As New DataTable
            tblGRU.TableName = "GRU"
            tblGRU.Columns.Add("GNR", GetType(String))
            tblGRU.Columns.Add("BEZ", GetType(String))
            DS_MA.Tables.Add(tblGRU)

            ' TL (Materialnummer) Daten
            Dim tblTL As New DataTable
            tblTL.TableName = "TL"
            tblTL.Columns.Add("GNR", GetType(String))
            tblTL.Columns.Add("TNR", GetType(String))
            tblTL.Columns.Add("BEZ", GetType(String))
            ' Row arrays added below must keep this column order: GNR, TNR, BEZ, PRE, DIM, VOM.
            ' PRE and VOM are already formatted text, not numbers or dates.
            tblTL.Columns.Add("PRE", GetType(String))
            tblTL.Columns.Add("DIM", GetType(String))
            tblTL.Columns.Add("VOM", GetType(String))
            DS_MA.Tables.Add(tblTL)

            Dim objCMD As New Odbc.OdbcCommand
            objCMD.Parameters.Clear()
            Try
                objCMD.Connection = cnnPGMKAIBS
                ' NUMMER > '0' is a character comparison, so numbers that sort at or before "0",
                ' such as "0" itself, are left out. That keeps KASGEW from supplying a second "0"
                ' group next to the catch-all row added below.
                objCMD.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? ORDER BY NUMMER"
                ' Groups are read for GW_FIRMA, while the materials further down use MA_FIRMA, so
                ' the two firm fields may differ.
                objCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GW_FIRMA
                objCMD.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "W"
                objCMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                objCMD.CommandType = CommandType.Text
                ' The adapter is a form field reused on every run. Its SelectCommand is replaced
                ' here, and the command is disposed in the Finally once the fill is done.
                daKASGEW.SelectCommand = objCMD

                dtKASGEW = New DataTable
                dtKASGEW.Clear()
                daKASGEW.Fill(dtKASGEW)
                ' With no type "W" groups the method ends at once with mazae 0 and no message, so
                ' neither the material tables nor DS_TL are rebuilt.
                If dtKASGEW.Rows.Count = 0 Then
                    mazae = 0
                    Exit Sub
                End If

            Catch ex As Exception
                ' A failed group read also ends the whole method, so the TL part does not run
                ' either.
                BatchMeldung = "Material: Fehler beim Lesen der Warengruppen"
                mazae = 0
                Exit Sub
            Finally
                If objCMD IsNot Nothing Then objCMD.Dispose()
            End Try

            ' The catch-all parent with key "0" must exist before the relation is added, because
            ' materials without WG are given GNR "0" below.
            tblGRU.Rows.Add({"0", "Ohne Warengruppe"}) '20.01.2014

            Dim objCMD1 As New Odbc.OdbcCommand
            objCMD1.Parameters.Clear()
            Try
                objCMD1.Connection = cnnPGMKAIBS
                ' Sorting by WG lets group rows enter tblGRU in ascending group order, since a
                ' group row is created the first time its number is met. Within a group, materials
                ' appear in KBEZ order.
                objCMD1.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY WG ASC, KBEZ ASC"
                objCMD1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                objCMD1.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
                objCMD1.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                objCMD1.CommandType = CommandType.Text
                daKASMAT_ALL.SelectCommand = objCMD1

                dtKASMAT_ALL = New DataTable
                dtKASMAT_ALL.Clear()
                daKASMAT_ALL.Fill(dtKASMAT_ALL)
                If dtKASMAT_ALL.Rows.Count = 0 Then
                    mazae = 0
                    Exit Sub
                Else
                    ' mazae counts material rows read from KASMAT, not rows that reached tblTL.
                    mazae = dtKASMAT_ALL.Rows.Count
                End If

                Dim g, m, t, ei, p, v As String
                For x = 0 To dtKASMAT_ALL.Rows.Count - 1
                    g = iBSStr(dtKASMAT_ALL.Rows(x).Item("WG")).Trim                        ' Warengruppe
                    m = iBSStr(dtKASMAT_ALL.Rows(x).Item("NUMMER")).Trim                    ' Materialnummer
                    t = iBSStr(dtKASMAT_ALL.Rows(x).Item("KBEZ")).Trim                      ' Text
                    ei = iBSStr(dtKASMAT_ALL.Rows(x).Item("ME")).Trim                       ' Einheit
                    ' "d" formats with the short date pattern of the thread's current culture.
                    v = iBSDate(dtKASMAT_ALL.Rows(x).Item("KPREIS_VOM")).ToString("d")       ' Vom-Datum
                    ' The format puts group separators in and always shows two decimals. For
                    ' example, 1234.5 gives "1.234,50" in a German culture.
                    p = iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")).ToString("###,###,##0.00") ' Preis
                    ' RAB_DM is an absolute discount: KPREIS 100 with RAB_DM 5 shows as 95,00.
                    If iBSDec(dtKASMAT_ALL.Rows(x).Item("RAB_DM")) <> 0 Then p = (iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")) - iBSDec(dtKASMAT_ALL.Rows(x).Item("RAB_DM"))).ToString("###,###,##0.00")
                    ' The percentage is applied to KPREIS, not to the result above, so when both
                    ' discounts are set only RAB_PRO counts. For example, KPREIS 100, RAB_DM 5 and
                    ' RAB_PRO 10 give 100 − 100·10/100 = 90,00. The result is rounded to two
                    ' places, with midpoints away from zero.
                    If iBSDec(dtKASMAT_ALL.Rows(x).Item("RAB_PRO")) <> 0 Then p = Math.Round(iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")) - ((iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")) * iBSDec(dtKASMAT_ALL.Rows(x).Item("RAB_PRO"))) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    ' Materials without WG hang under group "0", which already exists, so they
                    ' skip the group lookup.
                    If g = "" Then
                        tblTL.Rows.Add({"0", m, t, p, ei, v}) 'Zuordnung Warengruppe "0" setzen
                    Else
                        tblTL.Rows.Add({g, m, t, p, ei, v})

                        ' A linear scan of tblGRU ensures a group row is added only for the first
                        ' material of each WG. Later materials of the same group find it and skip
                        ' the KASGEW lookup.
                        pos = False
                        For pg As Integer = 0 To tblGRU.Rows.Count - 1
                            If tblGRU.Rows(pg).Item("GNR") = g Then
                                pos = True
                                Exit For
                            End If
                        Next
                        If pos Then

                        Else
                            ' A WG with no matching KASGEW entry gets no group row. Its materials
                            ' then have no parent, adding the relation below throws, and that is
                            ' reported through BatchMeldung.
                            For pw As Integer = 0 To dtKASGEW.Rows.Count - 1
                                If g = iBSStr(dtKASGEW.Rows(pw).Item("NUMMER")).Trim Then
                                    g = iBSStr(dtKASGEW.Rows(pw).Item("NUMMER")).Trim
                                    t = iBSStr(dtKASGEW.Rows(pw).Item("BEZ1")).Trim
                                    ' The group text is number, space, BEZ1; for example, WG "12"
                                    ' with BEZ1 "Holz" shows as "12 Holz".
                                    t = g & " " & t
                                    tblGRU.Rows.Add({g, t})
                                End If
                            Next
                        End If
                    End If
                Next

            Catch ex As Exception

                ' An error stops the loop, but rows added so far stay in both tables and the
                ' relation is still attempted afterwards.
                BatchMeldung = "Material: Fehler beim Erzeugen der Warengruppen"

            Finally
                If objCMD1 IsNot Nothing Then objCMD1.Dispose()
            End Try

            Dim dcPK() As DataColumn
            Dim dcFK() As DataColumn
            Dim _Relation As DataRelation

            ' The lower-case names find "GRU" and "TL" because DataSet table lookup falls back to
            ' a case-insensitive match when exactly one table fits.
            dcPK = {DS_MA.Tables("gru").Columns("GNR")}
            dcFK = {DS_MA.Tables("tl").Columns("GNR")}
            _Relation = New DataRelation("GNR_TNR", dcPK, dcFK)
            Try
                ' Adding the relation also creates a unique constraint on GRU.GNR and a foreign
                ' key on TL.GNR. Both are checked against the rows already present, so a duplicate
                ' group number or a material without a group row throws here.
                DS_MA.Relations.Add(_Relation)

            Catch ex As Exception
                BatchMeldung = "Fehler beim Erzeugen der Relation 'Warengruppe/Materialnummer'."
            End Try

        Else

            ' Tree layout: sorting by NUMMER as text puts each header number before the longer
            ' numbers it prefixes, for example "01" before "0102" before "0102030004". The
            ' placeholder logic below depends on that order.
            Dim objCMD1 As New Odbc.OdbcCommand
            objCMD1.Parameters.Clear()
            Try
                objCMD1.Connection = cnnPGMKAIBS
                objCMD1.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
                objCMD1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                objCMD1.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
                objCMD1.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                objCMD1.CommandType = CommandType.Text
                daKASMAT_ALL.SelectCommand = objCMD1

                dtKASMAT_ALL = New DataTable
                dtKASMAT_ALL.Clear()
                ' A failing fill sets mazae to 0 and is passed to the handler below, which
                ' reports it and ends the job; DS_TL is not rebuilt.
                Try
                    daKASMAT_ALL.Fill(dtKASMAT_ALL)
                Catch ex As Exception
                    mazae = 0
                    Throw
                End Try
                If dtKASMAT_ALL.Rows.Count = 0 Then
                    mazae = 0
                    Exit Sub
                Else
                    mazae = dtKASMAT_ALL.Rows.Count
                End If

                ' The three display columns are added to the fetched table itself and filled row
                ' by row in the loop below. ME is overwritten there with its trimmed value.
                dtKASMAT_ALL.Columns.Add("OZ", GetType(String)) 'Ordnungs-Nummer
                dtKASMAT_ALL.Columns.Add("BZ", GetType(String)) 'Bezeichnung
                dtKASMAT_ALL.Columns.Add("EK", GetType(String)) 'Preis pro Einheit
                For x = 0 To dtKASMAT_ALL.Rows.Count - 1
                    Dim dr As DataRow = dtKASMAT_ALL.Rows(x)
                    Dim max As Integer = dtKASMAT_ALL.Rows.Count
                    dr("OZ") = iBSStr(dtKASMAT_ALL.Rows(x).Item("NUMMER")).Trim 'Ordnungs-Nummer
                    dr("BZ") = iBSStr(dtKASMAT_ALL.Rows(x).Item("KBEZ")).Trim 'Bezeichnung
                    dr("ME") = iBSStr(dtKASMAT_ALL.Rows(x).Item("ME")).Trim  'Einheit
                    dr("EK") = iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")).ToString("###,###,##0.00") 'Preis pro Einheit

                    ' A zero price shows as an empty EK cell instead of 0,00.
                    If iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")) = 0 Then dr("EK") = ""
                Next

                ' The stage widths count characters from the left of NUMMER, outermost stage
                ' first, with the rest forming the position. mast1 = 0 means no tree and clears
                ' matre. Four or five stages are refused with a message and end the whole method
                ' before the TL part.
                If mast1 = 0 Then
                    matre = False
                ElseIf mast5 > 0 Then
                    BatchMeldung = "Die Materialnummer hat 5 Stufen!"
                    Exit Sub
                ElseIf mast4 > 0 Then
                    BatchMeldung = "Die Materialnummer hat 4 Stufen!"
                    Exit Sub
                ElseIf mast3 > 0 Then
                    Dim S3, S2, S1, S0 As String 'S0 = Position
                    S3 = "" : S2 = "" : S1 = "" : S0 = ""
                    Dim j As Integer = 0

                    Try
                        ' Each level table repeats the keys of every level above it, so a child
                        ' can be joined to its parent on the full prefix. TX holds display text
                        ' and OZ the full number.
                        Dim tblST3 As New DataTable 'Struktur Material der Stufe 3
                        tblST3.TableName = "st3"
                        tblST3.Columns.Add("S3", GetType(String))
                        tblST3.Columns.Add("TX", GetType(String))
                        tblST3.Columns.Add("OZ", GetType(String))

                        DS_MA.Tables.Add(tblST3)

                        Dim tblST2 As New DataTable 'Struktur Material der Stufe 2
                        tblST2.TableName = "st2"
                        tblST2.Columns.Add("S3", GetType(String))
                        tblST2.Columns.Add("S2", GetType(String))
                        tblST2.Columns.Add("TX", GetType(String))
                        tblST2.Columns.Add("OZ", GetType(String))

                        DS_MA.Tables.Add(tblST2)

                        Dim tblST1 As New DataTable 'Struktur Material der Stufe 1
                        tblST1.TableName = "st1"
                        tblST1.Columns.Add("S3", GetType(String))
                        tblST1.Columns.Add("S2", GetType(String))
                        tblST1.Columns.Add("S1", GetType(String))
                        tblST1.Columns.Add("TX", GetType(String))
                        tblST1.Columns.Add("OZ", GetType(String))

                        DS_MA.Tables.Add(tblST1)

                        Dim tblPOS As New DataTable 'Struktur Material der Position(S0)
                        tblPOS.TableName = "pos"
                        tblPOS.Columns.Add("S3", GetType(String))
                        tblPOS.Columns.Add("S2", GetType(String))
                        tblPOS.Columns.Add("S1", GetType(String))
                        tblPOS.Columns.Add("S0", GetType(String))
                        tblPOS.Columns.Add("TX", GetType(String))
                        tblPOS.Columns.Add("OZ", GetType(String))

                        DS_MA.Tables.Add(tblPOS)

                        Dim nr, bez, A0, dm As String

                        ' letzter records what the previous row was: 2 after a stage-3 header, 1
                        ' after a stage-2 header, and 0 after a stage-1 header or a position.
                        Dim letzter As Integer = 0 'ZB Pos ohne Stufe 1
                        For x = 0 To dtKASMAT_ALL.Rows.Count - 1

                            nr = iBSStr(dtKASMAT_ALL.Rows(x).Item("NUMMER")).Trim       'Material Nummer
                            bez = iBSStr(dtKASMAT_ALL.Rows(x).Item("KBEZ")).Trim        'Bezeichnung
                            A0 = bez

                            A0 = nr & " " & A0
                            ' With the price menu item checked and a nonzero KPREIS, the price
                            ' goes in front of the text. For example, "[12,50 €] 0102030004 Text",
                            ' or with " vom " and the date added when KPREIS_VOM is filled.
                            If tsm_PR.Checked And iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")) <> 0 Then
                                If iBSStr(dtKASMAT_ALL.Rows(x).Item("KPREIS_VOM")).Trim = "" Then
                                    A0 = "[" & iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")).ToString("###,###,##0.00") & " €] " & A0
                                Else
                                    A0 = "[" & iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")).ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(x).Item("KPREIS_VOM")) & "] " & A0
                                End If
                            End If
                            dm = iBSStr(dtKASMAT_ALL.Rows(x).Item("ME")).Trim           'Dimension/ Einheit
                            Dim preis As Double = iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")).ToString("###,###,##0.00") 'Preis kommt noch

                            ' Example with mast3 = 2, mast2 = 2, mast1 = 2: "0102030004" splits
                            ' into S3 "01", S2 "02", S1 "03" and S0 "0004". "0102" gives S2 "02"
                            ' with empty S1 and S0, so it becomes a stage-2 header. A number
                            ' shorter than mast3, or one ending inside a stage such as "010",
                            ' makes Substring throw into the Catch below.
                            S3 = nr.Substring(0, mast3)

                            j = nr.Length
                            If j > mast3 Then
                                S2 = nr.Substring(mast3, mast2)
                            Else
                                S2 = ""
                            End If
                            If j > mast3 + mast2 Then
                                S1 = nr.Substring(mast3 + mast2, mast1)
                            Else
                                S1 = ""
                            End If
                            If j > mast1 + mast2 + mast3 Then
                                S0 = nr.Substring(mast3 + mast2 + mast1, j - mast1 - mast2 - mast3)
                            Else
                                S0 = ""
                            End If

                            If S0 <> "" Then
                                ' When a position directly follows a header, placeholder rows
                                ' with "Fehlstufe" in OZ are added for each level below that header.
                                If letzter = 2 Then
                                    ' Placeholder text is S3.S2 and OZ is "Fehlstufe". The row
                                    ' gives the position a parent key so the foreign keys created
                                    ' with the relations below can be enabled.
                                    tblST2.Rows.Add({S3, S2, S3 & "." & S2, "Fehlstufe"})
                                    letzter = 1
                                End If
                                ' Example: after header "01" (letzter 2), position "0102030004"
                                ' first adds a st2 placeholder 01/02. letzter is then 1, so a st1
                                ' placeholder 01/02/03 follows before the pos row. Only the
                                ' position directly after a header gets placeholders; any other
                                ' position needs its header rows earlier in the sort order.
                                If letzter = 1 Then
                                    tblST1.Rows.Add({S3, S2, S1, S3 & "." & S2, "Fehlstufe"})
                                End If
                                tblPOS.Rows.Add({S3, S2, S1, S0, A0, nr}) 'Setzen!!
                                letzter = 0
                            Else
                                ' Which table a row goes to depends on where its number ends:
                                ' exactly after stage 1 makes a stage-1 header, after stage 2 a
                                ' stage-2 header, and after stage 3 a stage-3 header.
                                If S1 <> "" Then
                                    tblST1.Rows.Add({S3, S2, S1, A0, nr}) 'Setzen
                                    letzter = 0
                                Else
                                    If S2 <> "" Then
                                        tblST2.Rows.Add({S3, S2, A0, nr}) 'Setzen
                                        letzter = 1
                                    Else
                                        If S3 <> "" Then
                                            tblST3.Rows.Add({S3, A0, nr}) 'Setzen
                                            letzter = 2
                                        End If
                                    End If
                                End If
                            End If
                        Next

                        Dim dcPK() As DataColumn
                        Dim dcFK() As DataColumn
                        Dim _Relation As DataRelation

                        ' Relations are added only after all rows exist, and each Add checks those
                        ' rows. A duplicate header number, or a child whose prefix has no parent
                        ' row, throws into the Catch below.
                        dcPK = {DS_MA.Tables("st3").Columns("S3")}
                        dcFK = {DS_MA.Tables("st2").Columns("S3")}
                        _Relation = New DataRelation("S3_S2", dcPK, dcFK)
                        DS_MA.Relations.Add(_Relation)

                        Dim dcPK1() As DataColumn
                        Dim dcFK1() As DataColumn
                        Dim _Relation1 As DataRelation

                        ' Stage-2 rows are unique only on S3 and S2 together, so this relation and
                        ' the next join on the whole prefix, not on the last stage alone.
                        dcPK1 = {DS_MA.Tables("st2").Columns("S3"), DS_MA.Tables("st2").Columns("S2")}
                        dcFK1 = {DS_MA.Tables("st1").Columns("S3"), DS_MA.Tables("st1").Columns("S2")}
                        _Relation1 = New DataRelation("S2_S1", dcPK1, dcFK1)
                        DS_MA.Relations.Add(_Relation1)

                        Dim dcPK2() As DataColumn
                        Dim dcFK2() As DataColumn
                        Dim _Relation2 As DataRelation

                        dcPK2 = {DS_MA.Tables("st1").Columns("S3"), DS_MA.Tables("st1").Columns("S2"), DS_MA.Tables("st1").Columns("S1")}
                        dcFK2 = {DS_MA.Tables("pos").Columns("S3"), DS_MA.Tables("pos").Columns("S2"), DS_MA.Tables("pos").Columns("S1")}
                        _Relation2 = New DataRelation("S1_S0", dcPK2, dcFK2)
                        DS_MA.Relations.Add(_Relation2)

                    Catch ex As Exception
                        ' Tables already added stay in DS_MA, possibly without relations. matre is
                        ' cleared as when no stages exist, and the TL part still runs.
                        BatchMeldung = "Die Struktur der Materialnummer ist fehlerhaft!."
                        matre = False
                    Finally
                    End Try

                ElseIf mast2 > 0 Then

                    ' The two-stage variant follows the same scheme with S2 outermost. Only a
                    ' stage-2 header can be followed directly by a position, so just one
                    ' placeholder level exists.
                    Dim S2, S1, S0 As String 'S0 = Position
                    S2 = "" : S1 = "" : S0 = ""
                    Dim j As Integer = 0

                    Try
                        Dim tblST2 As New DataTable 'Struktur Material der Stufe 2
                        tblST2.TableName = "st2"
                        tblST2.Columns.Add("S2", GetType(String))
                        tblST2.Columns.Add("TX", GetType(String))
                        tblST2.Columns.Add("OZ", GetType(String))

                        DS_MA.Tables.Add(tblST2)

                        Dim tblST1 As New DataTable 'Struktur Material der Stufe 1
                        tblST1.TableName = "st1"
                        tblST1.Columns.Add("S2", GetType(String))
                        tblST1.Columns.Add("S1", GetType(String))
                        tblST1.Columns.Add("TX", GetType(String))
                        tblST1.Columns.Add("OZ", GetType(String))

                        DS_MA.Tables.Add(tblST1)

                        Dim tblPOS As New DataTable 'Struktur Material der Position(S0)
                        tblPOS.TableName = "pos"
                        tblPOS.Columns.Add("S2", GetType(String))
                        tblPOS.Columns.Add("S1", GetType(String))
                        tblPOS.Columns.Add("S0", GetType(String))
                        tblPOS.Columns.Add("TX", GetType(String))
                        tblPOS.Columns.Add("OZ", GetType(String))

                        DS_MA.Tables.Add(tblPOS)

                        Dim nr, bez, A0, dm As String

                        Dim letzter As Integer = 0 'ZB Pos ohne Stufe 1
                        For x = 0 To dtKASMAT_ALL.Rows.Count - 1

                            nr = iBSStr(dtKASMAT_ALL.Rows(x).Item("NUMMER")).Trim   'Material Nummer
                            bez = iBSStr(dtKASMAT_ALL.Rows(x).Item("KBEZ")).Trim    'Bezeichnung
                            dm = iBSStr(dtKASMAT_ALL.Rows(x).Item("ME")).Trim       'Dimension/ Einheit
                            Dim preis As Double = iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")).ToString("###,###,##0.00") 'Preis kommt noch

                            A0 = bez
                            A0 = nr & " " & A0
                            If tsm_PR.Checked And iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")) <> 0 Then
                                If iBSStr(dtKASMAT_ALL.Rows(x).Item("KPREIS_VOM")).Trim = "" Then
                                    A0 = "[" & iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")).ToString("###,###,##0.00") & " €] " & A0
                                Else
                                    A0 = "[" & iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")).ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(x).Item("KPREIS_VOM")) & "] " & A0
                                End If
                            End If
                            ' Example with mast2 = 2, mast1 = 3: "10200" gives S2 "10", S1 "200"
                            ' and an empty S0, so it becomes a stage-1 header. "10200015" adds S0
                            ' "015" and becomes a position.
                            S2 = nr.Substring(0, mast2)

                            j = nr.Length
                            If j > mast2 Then
                                S1 = nr.Substring(mast2, mast1)
                            Else
                                S1 = ""
                            End If
                            If j > mast1 + mast2 Then
                                S0 = nr.Substring(mast2 + mast1, j - mast1 - mast2)
                            Else
                                S0 = ""
                            End If

                            If S0 <> "" Then
                                If letzter = 1 Then
                                    ' Here the placeholder text is S2.S1, the two stages of this
                                    ' variant.
                                    tblST1.Rows.Add({S2, S1, S2 & "." & S1, "Fehlstufe"})
                                End If
                                tblPOS.Rows.Add({S2, S1, S0, A0, nr}) 'Setzen!!
                                letzter = 0
                            Else
                                If S1 <> "" Then
                                    tblST1.Rows.Add({S2, S1, A0, nr}) 'Setzen
                                    letzter = 0
                                Else
                                    If S2 <> "" Then
                                        tblST2.Rows.Add({S2, A0, nr}) 'Setzen
                                        letzter = 1
                                    End If
                                End If
                            End If
                        Next

                        Dim dcPK1() As DataColumn
                        Dim dcFK1() As DataColumn
                        Dim _Relation1 As DataRelation

                        ' Stage-2 numbers must be unique, because the unique constraint created
                        ' with this relation applies to st2.S2 alone.
                        dcPK1 = {DS_MA.Tables("st2").Columns("S2")}
                        dcFK1 = {DS_MA.Tables("st1").Columns("S2")}
                        _Relation1 = New DataRelation("S2_S1", dcPK1, dcFK1)
                        DS_MA.Relations.Add(_Relation1)

                        Dim dcPK2() As DataColumn
                        Dim dcFK2() As DataColumn
                        Dim _Relation2 As DataRelation

                        dcPK2 = {DS_MA.Tables("st1").Columns("S2"), DS_MA.Tables("st1").Columns("S1")}
                        dcFK2 = {DS_MA.Tables("pos").Columns("S2"), DS_MA.Tables("pos").Columns("S1")}
                        _Relation2 = New DataRelation("S1_S0", dcPK2, dcFK2)
                        DS_MA.Relations.Add(_Relation2)

                    Catch ex As Exception
                        ' As in the three-stage variant, tables added so far stay in DS_MA and
                        ' matre is cleared.
                        BatchMeldung = "Die Struktur der Materialnummer ist fehlerhaft!."
                        matre = False
                    Finally
                    End Try

                ElseIf mast1 > 0 Then

                    ' In the one-stage variant there are no placeholders. Every position needs a
                    ' stage-1 row with its S1 earlier in the sort order, or the relation below
                    ' throws.
                    Dim S1, S0 As String 'S0 = Position
                    S1 = "" : S0 = ""
                    Dim j As Integer = 0

                    Try
                        Dim tblST1 As New DataTable 'Struktur Material der Stufe 1
                        tblST1.TableName = "st1"
                        tblST1.Columns.Add("S1", GetType(String))
                        tblST1.Columns.Add("TX", GetType(String))
                        tblST1.Columns.Add("OZ", GetType(String))

                        DS_MA.Tables.Add(tblST1)

                        Dim tblPOS As New DataTable 'Struktur Material der Position(S0)
                        tblPOS.TableName = "pos"
                        tblPOS.Columns.Add("S1", GetType(String))
                        tblPOS.Columns.Add("S0", GetType(String))
                        tblPOS.Columns.Add("TX", GetType(String))
                        tblPOS.Columns.Add("OZ", GetType(String))

                        DS_MA.Tables.Add(tblPOS)
                        Dim nr, bez, S2, dm As String

                        Dim letzter As Integer = 0 'ZB Pos ohne Stufe 1
                        For x = 0 To dtKASMAT_ALL.Rows.Count - 1
                            nr = iBSStr(dtKASMAT_ALL.Rows(x).Item("NUMMER")).Trim           'Material Nummer
                            bez = iBSStr(dtKASMAT_ALL.Rows(x).Item("KBEZ")).Trim            'Bezeichnung
                            ' In this variant S2 is not a stage key; it only holds the display
                            ' text written to TX.
                            S2 = bez
                            S2 = nr & " " & S2
                            If tsm_PR.Checked And iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")) <> 0 Then
                                If iBSStr(dtKASMAT_ALL.Rows(x).Item("KPREIS_VOM")).Trim = "" Then
                                    S2 = "[" & iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")).ToString("###,###,##0.00") & " €] " & S2
                                Else
                                    S2 = "[" & iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")).ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(x).Item("KPREIS_VOM")) & "] " & S2
                                End If
                            End If
                            dm = iBSStr(dtKASMAT_ALL.Rows(x).Item("ME")).Trim           'Dimension/ Einheit
                            Dim preis As Double = iBSDec(dtKASMAT_ALL.Rows(x).Item("KPREIS")).ToString("###,###,##0.00") 'Preis kommt noch

                            ' A number exactly mast1 long gives an empty S0 and becomes a stage-1
                            ' row. A shorter number makes Substring throw into the Catch below.
                            S1 = nr.Substring(0, mast1)
                            j = nr.Length
                            S0 = nr.Substring(mast1, j - mast1)

                            If S0 <> "" Then
                                tblPOS.Rows.Add({S1, S0, S2, nr}) 'Setzen!!
                                letzter = 0
                            ElseIf S1 <> "" Then
                                tblST1.Rows.Add({S1, S2, nr}) 'Setzen
                                letzter = 0
                            End If
                        Next

                        Dim dcPK2() As DataColumn
                        Dim dcFK2() As DataColumn
                        Dim _Relation2 As DataRelation

                        dcPK2 = {DS_MA.Tables("st1").Columns("S1")}
                        dcFK2 = {DS_MA.Tables("pos").Columns("S1")}
                        _Relation2 = New DataRelation("S1_S0", dcPK2, dcFK2)
                        DS_MA.Relations.Add(_Relation2)

                    Catch ex As Exception
                        BatchMeldung = "Die Struktur der Materialnummer ist fehlerhaft!."
                        matre = False
                    Finally
                    End Try
                End If

            Catch ex As Exception
                ' Besides the rethrown fill error, this handler also receives errors from the
                ' command setup and the OZ/BZ/EK loop. The stack trace is taken here, inside the
                ' handler.
                Dim st As New StackTrace()
                Dim m As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                If objCMD1 IsNot Nothing Then objCMD1.Dispose()
            End Try

        End If

        ' DS_TL is reset only when the material part finished without returning early. Every Exit
        ' Sub above leaves DS_TL as the previous run left it.
        DS_TL.Clear()
        DS_TL.Reset()

        ' In the flat TL layout, every KASGEW entry of type "S" becomes a group row, even one with
        ' no Teilleistungen. The material side, by contrast, adds only groups that are used.
        If tlgru Then

            ' GRU (Gruppe) Daten
            Dim tblGRU As New DataTable
            tblGRU.TableName = "GRU"
            tblGRU.Columns.Add("GNR", GetType(String))
            tblGRU.Columns.Add("BEZ", GetType(String))
            DS_TL.Tables.Add(tblGRU)

            ' TL (Teilleistungsnummer) Daten
            Dim tblTL As New DataTable
            ' Row arrays below must keep this column order: GNR, TNR, BEZ, DIM, STD, KOS.
            tblTL.TableName = "TL"
            tblTL.Columns.Add("GNR", GetType(String))
            tblTL.Columns.Add("TNR", GetType(String))
            tblTL.Columns.Add("BEZ", GetType(String))
            tblTL.Columns.Add("DIM", GetType(String))
            tblTL.Columns.Add("STD", GetType(String))
            tblTL.Columns.Add("KOS", GetType(String))
            DS_TL.Tables.Add(tblTL)

            Dim objCMD As New Odbc.OdbcCommand
            objCMD.Parameters.Clear()
            Try
                objCMD.Connection = cnnPGMKAIBS
                objCMD.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? ORDER BY NUMMER"
                objCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GW_FIRMA
                objCMD.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "S"
                objCMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                objCMD.CommandType = CommandType.Text
                daKASGEW.SelectCommand = objCMD

                dtKASGEW = New DataTable
                dtKASGEW.Clear()
                daKASGEW.Fill(dtKASGEW)
                If dtKASGEW.Rows.Count = 0 Then
                    ' Unlike the material side, a missing group list here is reported with a
                    ' message before the method ends.
                    BatchMeldung = "Keine TL Gruppen vorhanden!"
                    tlzae = 0

                    Exit Sub
                End If

            Catch ex As Exception
                BatchMeldung = "Fehler beim Lesen der TL Gruppen!"
                tlzae = 0
                Exit Sub
            Finally
                If objCMD IsNot Nothing Then objCMD.Dispose()
            End Try

            ' Teilleistungen without GRUPPE go under this "0" row. The NUMMER > '0' filter keeps
            ' KASGEW from adding a second "0".
            tblGRU.Rows.Add({"0", "Ohne Gruppe"})

            Dim g, n, t, m, d, s As String
            ' Each KASGEW row adds one group row. The unique constraint created with the relation
            ' below therefore needs every group number to occur only once.
            For x = 0 To dtKASGEW.Rows.Count - 1
                n = iBSStr(dtKASGEW.Rows(x).Item("NUMMER")).Trim                    ' Gruppennummer
                t = iBSStr(dtKASGEW.Rows(x).Item("BEZ1")).Trim                      ' Text
                t = n & " " & t
                tblGRU.Rows.Add({n, t})
            Next

            Dim objCMD1 As New Odbc.OdbcCommand
            objCMD1.Parameters.Clear()
            Try
                objCMD1.Connection = cnnPGMKAIBS
                ' Teilleistungen use TL_FIRMA and catalogue uk_tl, while the groups above use
                ' GW_FIRMA.
                objCMD1.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER ASC"
                objCMD1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
                objCMD1.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_tl
                objCMD1.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                objCMD1.CommandType = CommandType.Text
                daKASTL_ALL.SelectCommand = objCMD1

                dtKASTL_ALL = New DataTable
                dtKASTL_ALL.Clear()
                daKASTL_ALL.Fill(dtKASTL_ALL)

                If dtKASTL_ALL.Rows.Count = 0 Then
                    ' The catalogue name goes into the message so the empty catalogue can be
                    ' identified.
                    BatchMeldung = "Keine Teilleistungen im Katalog '" & uk_tl & "' vorhanden!"
                    tlzae = 0
                    Exit Sub
                Else
                    tlzae = dtKASTL_ALL.Rows.Count
                End If

                For x = 0 To dtKASTL_ALL.Rows.Count - 1
                    g = iBSStr(dtKASTL_ALL.Rows(x).Item("GRUPPE")).Trim                 ' Gruppe
                    n = iBSStr(dtKASTL_ALL.Rows(x).Item("NUMMER")).Trim                 ' TL-Nummer
                    t = iBSStr(dtKASTL_ALL.Rows(x).Item("BEZ")).Trim                    ' Bezeichnung
                    d = iBSStr(dtKASTL_ALL.Rows(x).Item("ME")).Trim                     ' Dimension
                    ' Zero time or cost shows as an empty cell. The comparison with "0,00" relies
                    ' on a culture that uses a comma as the decimal separator.
                    s = iBSDec(dtKASTL_ALL.Rows(x).Item("STD")).ToString("###,###,##0.00") ' Zeit
                    If s = "0,00" Then s = ""
                    m = iBSDec(dtKASTL_ALL.Rows(x).Item("KOS")).ToString("###,###,##0.00") ' Kosten
                    If m = "0,00" Then m = ""
                    If g = "" Then
                        ' Teilleistungen without GRUPPE are given GNR "0" so they find the
                        ' catch-all parent.
                        tblTL.Rows.Add({"0", n, t, d, s, m}) 'Zuordnung Gruppe "0" setzen
                    Else
                        tblTL.Rows.Add({g, n, t, d, s, m})
                    End If
                Next

            Catch ex As Exception
                ' An error stops the loop, but rows added so far stay, and the relation below is
                ' still added.
                BatchMeldung = "Die Struktur der TL-Nummer ist fehlerhaft!"
            Finally
                If objCMD1 IsNot Nothing Then objCMD1.Dispose()
            End Try

            Dim dcPK() As DataColumn
            Dim dcFK() As DataColumn
            dcPK = {DS_TL.Tables("gru").Columns("GNR")}
            dcFK = {DS_TL.Tables("tl").Columns("GNR")}
            Dim _Relation As DataRelation
            _Relation = New DataRelation("GNR_TNR", dcPK, dcFK)
            ' This Add is outside any Try. A GRUPPE missing from KASGEW, or a duplicate group
            ' number, throws out of DoWork, and the BackgroundWorker passes the exception as Error
            ' to RunWorkerCompleted.
            DS_TL.Relations.Add(_Relation)

        Else

            Dim objCMD1 As New Odbc.OdbcCommand
            objCMD1.Parameters.Clear()
            Try
                objCMD1.Connection = cnnPGMKAIBS
                ' Sorting by NUMMER as text puts each header before the numbers it prefixes, as
                ' the placeholder logic below requires.
                objCMD1.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
                objCMD1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
                objCMD1.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_tl
                objCMD1.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                objCMD1.CommandType = CommandType.Text
                daKASTL_ALL.SelectCommand = objCMD1

                dtKASTL_ALL = New DataTable
                dtKASTL_ALL.Clear()
                daKASTL_ALL.Fill(dtKASTL_ALL)

                If dtKASTL_ALL.Rows.Count = 0 Then
                    BatchMeldung = "Keine Teilleistungen im Katalog '" & uk_tl & "' vorhanden!"
                    tlzae = 0
                    Exit Sub
                Else
                    tlzae = dtKASTL_ALL.Rows.Count
                End If

                ' As on the material side, the display columns are added to the fetched table and
                ' filled in place; a zero KOS gives an empty EK.
                dtKASTL_ALL.Columns.Add("OZ", GetType(String)) 'Ordnungs-Nummer
                dtKASTL_ALL.Columns.Add("BZ", GetType(String)) 'Bezeichnung
                dtKASTL_ALL.Columns.Add("EK", GetType(String)) 'Preis pro Einheit
                For x = 0 To dtKASTL_ALL.Rows.Count - 1
                    Dim dr As DataRow = dtKASTL_ALL.Rows(x)
                    Dim max As Integer = dtKASTL_ALL.Rows.Count
                    dr("OZ") = iBSStr(dtKASTL_ALL.Rows(x).Item("NUMMER")).Trim 'Ordnungs-Nummer
                    dr("BZ") = iBSStr(dtKASTL_ALL.Rows(x).Item("BEZ")).Trim 'Bezeichnung
                    dr("ME") = iBSStr(dtKASTL_ALL.Rows(x).Item("ME")).Trim  'Einheit
                    dr("EK") = iBSDec(dtKASTL_ALL.Rows(x).Item("KOS")).ToString("###,###,##0.00") 'Preis pro Einheit

                    If iBSDec(dtKASTL_ALL.Rows(x).Item("KOS")) = 0 Then dr("EK") = ""
                Next

                ' Same stage rules as for materials, using tlst1–tlst5 and tltre. DS_MA is already
                ' complete when an exit happens here.
                If tlst1 = 0 Then
                    tltre = False
                ElseIf tlst5 > 0 Then
                    BatchMeldung = "Die Stamm-TLnummer hat 5 Stufen!"
                    Exit Sub
                ElseIf tlst4 > 0 Then
                    BatchMeldung = "Die Stamm-TLnummer hat 4 Stufen!"
                    Exit Sub
                ElseIf tlst3 > 0 Then
                    Dim S3, S2, S1, S0 As String 'S0 = Position
                    S3 = "" : S2 = "" : S1 = "" : S0 = ""
                    Dim j As Integer = 0

                    Try
                        Dim tblST3 As New DataTable 'Struktur TL der Stufe 3
                        tblST3.TableName = "st3"
                        tblST3.Columns.Add("S3", GetType(String))
                        tblST3.Columns.Add("TX", GetType(String))
                        tblST3.Columns.Add("OZ", GetType(String))

                        DS_TL.Tables.Add(tblST3)

                        Dim tblST2 As New DataTable 'Struktur TL der Stufe 2
                        tblST2.TableName = "st2"
                        tblST2.Columns.Add("S3", GetType(String))
                        tblST2.Columns.Add("S2", GetType(String))
                        tblST2.Columns.Add("TX", GetType(String))
                        tblST2.Columns.Add("OZ", GetType(String))

                        DS_TL.Tables.Add(tblST2)

                        Dim tblST1 As New DataTable 'Struktur TL der Stufe 1
                        tblST1.TableName = "st1"
                        tblST1.Columns.Add("S3", GetType(String))
                        tblST1.Columns.Add("S2", GetType(String))
                        tblST1.Columns.Add("S1", GetType(String))
                        tblST1.Columns.Add("TX", GetType(String))
                        tblST1.Columns.Add("OZ", GetType(String))

                        DS_TL.Tables.Add(tblST1)

                        Dim tblPOS As New DataTable 'Struktur TL der Position(S0)
                        tblPOS.TableName = "pos"
                        tblPOS.Columns.Add("S3", GetType(String))
                        tblPOS.Columns.Add("S2", GetType(String))
                        tblPOS.Columns.Add("S1", GetType(String))
                        tblPOS.Columns.Add("S0", GetType(String))
                        tblPOS.Columns.Add("TX", GetType(String))
                        tblPOS.Columns.Add("OZ", GetType(String))

                        DS_TL.Tables.Add(tblPOS)

                        Dim nr, bez, A0 As String

                        ' letzter follows the same codes as on the material side: 2 after a
                        ' stage-3 header, 1 after a stage-2 header, and 0 otherwise.
                        Dim letzter As Integer = 0 'ZB Pos ohne Stufe 1
                        For x = 0 To dtKASTL_ALL.Rows.Count - 1

                            nr = iBSStr(dtKASTL_ALL.Rows(x).Item("NUMMER")).Trim       'TL Nummer
                            bez = iBSStr(dtKASTL_ALL.Rows(x).Item("BEZ")).Trim         'Bezeichnung
                            A0 = bez
                            ' TL text never gets a price prefix; it is always number, space, BEZ.
                            A0 = nr & " " & A0
                            Dim dm As String = iBSStr(dtKASTL_ALL.Rows(x).Item("ME")).Trim     'Dimension/ Einheit
                            Dim preis As Double = iBSDec(dtKASTL_ALL.Rows(x).Item("KOS")).ToString("###,###,##0.00")
                            ' Example with tlst3 = 1, tlst2 = 2, tlst1 = 2: "A0102001" gives S3
                            ' "A", S2 "01", S1 "02" and S0 "001". A number that ends inside a
                            ' stage makes Substring throw into the Catch below.
                            S3 = nr.Substring(0, tlst3)

                            j = nr.Length
                            If j > tlst3 Then
                                S2 = nr.Substring(tlst3, tlst2)
                            Else
                                S2 = ""
                            End If
                            If j > tlst3 + tlst2 Then
                                S1 = nr.Substring(tlst3 + tlst2, tlst1)
                            Else
                                S1 = ""
                            End If
                            If j > tlst1 + tlst2 + tlst3 Then
                                S0 = nr.Substring(tlst3 + tlst2 + tlst1, j - tlst1 - tlst2 - tlst3)
                            Else
                                S0 = ""
                            End If

                            If S0 <> "" Then
                                ' A position directly after a header gets "Fehlstufe"
                                ' placeholder rows for each level below that header.
                                If letzter = 2 Then
                                    tblST2.Rows.Add({S3, S2, S3 & "." & S2, "Fehlstufe"})
                                    letzter = 1
                                End If
                                If letzter = 1 Then
                                    tblST1.Rows.Add({S3, S2, S1, S3 & "." & S2, "Fehlstufe"})
                                End If
                                ' The position keeps all three stage keys so the three-column
                                ' relation S1_S0 can find its st1 parent.
                                tblPOS.Rows.Add({S3, S2, S1, S0, A0, nr}) 'Setzen!!
                                letzter = 0
                            Else
                                If S1 <> "" Then
                                    tblST1.Rows.Add({S3, S2, S1, A0, nr}) 'Setzen
                                    letzter = 0
                                Else
                                    If S2 <> "" Then
                                        tblST2.Rows.Add({S3, S2, A0, nr}) 'Setzen
                                        letzter = 1
                                    Else
                                        If S3 <> "" Then
                                            tblST3.Rows.Add({S3, A0, nr}) 'Setzen
                                            letzter = 2
                                        End If

                                    End If
                                End If
                            End If
                        Next

                        Dim dcPK() As DataColumn
                        Dim dcFK() As DataColumn
                        Dim dcPK2() As DataColumn
                        Dim dcFK2() As DataColumn
                        Dim dcPK1() As DataColumn
                        Dim dcFK1() As DataColumn
                        Dim _Relation As DataRelation
                        Dim _Relation1 As DataRelation
                        Dim _Relation2 As DataRelation

                        ' The outer relation is created first; each later one joins on the full
                        ' prefix of its parent level.
                        dcPK = {DS_TL.Tables("st3").Columns("S3")}
                        dcFK = {DS_TL.Tables("st2").Columns("S3")}

                        _Relation = New DataRelation("S3_S2", dcPK, dcFK)
                        DS_TL.Relations.Add(_Relation)

                        dcPK1 = {DS_TL.Tables("st2").Columns("S3"), DS_TL.Tables("st2").Columns("S2")}
                        dcFK1 = {DS_TL.Tables("st1").Columns("S3"), DS_TL.Tables("st1").Columns("S2")}
                        _Relation1 = New DataRelation("S2_S1", dcPK1, dcFK1)
                        DS_TL.Relations.Add(_Relation1)

                        dcPK2 = {DS_TL.Tables("st1").Columns("S3"), DS_TL.Tables("st1").Columns("S2"), DS_TL.Tables("st1").Columns("S1")}
                        dcFK2 = {DS_TL.Tables("pos").Columns("S3"), DS_TL.Tables("pos").Columns("S2"), DS_TL.Tables("pos").Columns("S1")}
                        _Relation2 = New DataRelation("S1_S0", dcPK2, dcFK2)
                        DS_TL.Relations.Add(_Relation2)

                    Catch ex As Exception
                        BatchMeldung = "Die Struktur der TL-Nummer ist fehlerhaft!"
                        ' Tables added so far stay in DS_TL, and tltre is cleared as when no
                        ' stages exist.
                        tltre = False
                    Finally
                    End Try

                ElseIf tlst2 > 0 Then
                    ' In the two-stage TL variant only a stage-2 header can be followed directly
                    ' by a position, so only a st1 placeholder is needed.
                    Dim S2, S1, S0 As String 'S0 = Position
                    S2 = "" : S1 = "" : S0 = ""
                    Dim j As Integer = 0

                    Try
                        Dim tblst2 As New DataTable 'Struktur TL der Stufe 2
                        tblst2.TableName = "st2"
                        tblst2.Columns.Add("S2", GetType(String))
                        tblst2.Columns.Add("TX", GetType(String))
                        tblst2.Columns.Add("OZ", GetType(String))

                        DS_TL.Tables.Add(tblst2)

                        Dim tblst1 As New DataTable 'Struktur TL der Stufe 1
                        tblst1.TableName = "st1"
                        tblst1.Columns.Add("S2", GetType(String))
                        tblst1.Columns.Add("S1", GetType(String))
                        tblst1.Columns.Add("TX", GetType(String))
                        tblst1.Columns.Add("OZ", GetType(String))

                        DS_TL.Tables.Add(tblst1)

                        Dim tblpos As New DataTable 'Struktur TL der Position(S0)
                        tblpos.TableName = "pos"
                        tblpos.Columns.Add("S2", GetType(String))
                        tblpos.Columns.Add("S1", GetType(String))
                        tblpos.Columns.Add("S0", GetType(String))
                        tblpos.Columns.Add("TX", GetType(String))
                        tblpos.Columns.Add("OZ", GetType(String))

                        DS_TL.Tables.Add(tblpos)

                        Dim nr, bez, A0 As String

                        Dim letzter As Integer = 0 'ZB Pos ohne Stufe 1
                        For x = 0 To dtKASTL_ALL.Rows.Count - 1

                            nr = iBSStr(dtKASTL_ALL.Rows(x).Item("NUMMER")).Trim   'TL Nummer
                            bez = iBSStr(dtKASTL_ALL.Rows(x).Item("BEZ")).Trim     'Bezeichnung
                            Dim dm As String = iBSStr(dtKASTL_ALL.Rows(x).Item("ME")).Trim     'Dimension/ Einheit
                            Dim preis As Double = iBSDec(dtKASTL_ALL.Rows(x).Item("KOS")).ToString("###,###,##0.00")

                            A0 = bez 'Kurztext
                            A0 = nr & " " & A0
                            ' Example with tlst2 = 3, tlst1 = 2: "10001" gives S2 "100" and S1
                            ' "01", a stage-1 header. "10001005" adds S0 "005" and becomes a
                            ' position.
                            S2 = nr.Substring(0, tlst2)

                            j = nr.Length
                            If j > tlst2 Then
                                S1 = nr.Substring(tlst2, tlst1)
                            Else
                                S1 = ""
                            End If
                            If j > tlst1 + tlst2 Then
                                S0 = nr.Substring(tlst2 + tlst1, j - tlst1 - tlst2)
                            Else
                                S0 = ""
                            End If

                            If S0 <> "" Then
                                If letzter = 1 Then
                                    ' The placeholder's text is S2.S1 and its OZ is "Fehlstufe",
                                    ' giving the following position a parent for relation S1_S0.
                                    tblst1.Rows.Add({S2, S1, S2 & "." & S1, "Fehlstufe"})
                                End If
                                tblpos.Rows.Add({S2, S1, S0, A0, nr}) 'Setzen!!
                                letzter = 0
                            Else
                                If S1 <> "" Then
                                    tblst1.Rows.Add({S2, S1, A0, nr}) 'Setzen
                                    letzter = 0
                                Else
                                    If S2 <> "" Then
                                        tblst2.Rows.Add({S2, A0, nr}) 'Setzen
                                        letzter = 1
                                    End If
                                End If
                            End If
                        Next

                        Dim dcPK1() As DataColumn
                        Dim dcFK1() As DataColumn
                        Dim dcPK2() As DataColumn
                        Dim dcFK2() As DataColumn
                        Dim _Relation1 As DataRelation
                        Dim _Relation2 As DataRelation

                        dcPK1 = {DS_TL.Tables("st2").Columns("S2")}
                        dcFK1 = {DS_TL.Tables("st1").Columns("S2")}
                        _Relation1 = New DataRelation("S2_S1", dcPK1, dcFK1)
                        DS_TL.Relations.Add(_Relation1)

                        dcPK2 = {DS_TL.Tables("st1").Columns("S2"), DS_TL.Tables("st1").Columns("S1")}
                        dcFK2 = {DS_TL.Tables("pos").Columns("S2"), DS_TL.Tables("pos").Columns("S1")}
                        _Relation2 = New DataRelation("S1_S0", dcPK2, dcFK2)
                        DS_TL.Relations.Add(_Relation2)

                    Catch ex As Exception
                        BatchMeldung = "Die Struktur der TL-Nummer ist fehlerhaft!"
                        tltre = False
                    Finally
                    End Try

                ElseIf tlst1 > 0 Then
                    ' In the one-stage TL variant there are no placeholders, so each position
                    ' needs an earlier stage-1 row with the same S1.
                    Dim S1, S0 As String 'S0 = Position
                    S1 = "" : S0 = ""
                    Dim j As Integer = 0

                    Try
                        Dim tblST1 As New DataTable 'Struktur TL der Stufe 1
                        tblST1.TableName = "st1"
                        tblST1.Columns.Add("S1", GetType(String))
                        tblST1.Columns.Add("TX", GetType(String))
                        tblST1.Columns.Add("OZ", GetType(String))

                        DS_TL.Tables.Add(tblST1)

                        Dim tblPOS As New DataTable 'Struktur TL der Position(S0)
                        tblPOS.TableName = "pos"
                        tblPOS.Columns.Add("S1", GetType(String))
                        tblPOS.Columns.Add("S0", GetType(String))
                        tblPOS.Columns.Add("TX", GetType(String))
                        tblPOS.Columns.Add("OZ", GetType(String))

                        DS_TL.Tables.Add(tblPOS)

                        Dim letzter As Integer = 0 'ZB Pos ohne Stufe 1
                        For x = 0 To dtKASTL_ALL.Rows.Count - 1
                            Dim nr As String = iBSStr(dtKASTL_ALL.Rows(x).Item("NUMMER")).Trim            'TL Nummer
                            Dim bez As String = iBSStr(dtKASTL_ALL.Rows(x).Item("BEZ")).Trim             'Bezeichnung
                            ' S2 here is only the display text written to TX, not a stage key.
                            Dim S2 As String = bez
                            S2 = nr & " " & S2
                            Dim dm As String = iBSStr(dtKASTL_ALL.Rows(x).Item("ME")).Trim         'Dimension/ Einheit
                            Dim preis As Double = iBSDec(dtKASTL_ALL.Rows(x).Item("KOS")).ToString("###,###,##0.00")

                            ' A number exactly tlst1 long becomes a stage-1 row. A shorter one
                            ' makes Substring throw into the Catch below.
                            S1 = nr.Substring(0, tlst1)
                            j = nr.Length
                            S0 = nr.Substring(tlst1, j - tlst1)

                            If S0 <> "" Then
                                tblPOS.Rows.Add({S1, S0, S2, nr}) 'Setzen!!
                                letzter = 0
                            ElseIf S1 <> "" Then
                                tblST1.Rows.Add({S1, S2, nr}) 'Setzen
                                letzter = 0
                            End If
                        Next

                        Dim dcPK2() As DataColumn
                        Dim dcFK2() As DataColumn
                        Dim _Relation2 As DataRelation

                        dcPK2 = {DS_TL.Tables("st1").Columns("S1")}
                        dcFK2 = {DS_TL.Tables("pos").Columns("S1")}
                        _Relation2 = New DataRelation("S1_S0", dcPK2, dcFK2)
                        DS_TL.Relations.Add(_Relation2)

                    Catch ex As Exception
                        BatchMeldung = "Die Struktur der TL-Nummer ist fehlerhaft!"
                        tltre = False
                    Finally
                    End Try
                End If

            Catch ex As Exception
                ' Errors outside the inner Try blocks end here, such as a failing KASTL fill or
                ' the OZ/BZ/EK loop. tlzae is not changed on this path.
                Dim st As New StackTrace()
                Dim m As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                ' Runs on every path, including the early Exit Sub statements, so the command is
                ' disposed however the TL part ends.
                If objCMD1 IsNot Nothing Then objCMD1.Dispose()
            End Try

        End If ' IF tlgru

    End Sub

End Class
