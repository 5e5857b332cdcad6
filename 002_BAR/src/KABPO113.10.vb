' Builds the outline-number tree and a flat text table for a project's positions from the rows of
' dtKABPOS. Each row's OZ is split by KAS113_LSHIFT into the shared
' G_ST3/G_ST2/G_ST1/G_POS/G_IND/G_DROZ fields. Based on those parts, the row goes into one of four
' level tables: st3, st2, st1 or pos. DataRelations then chain the tables by their repeated key
' columns, and the result is bound to OZANZ. If any step throws, including a relation whose keys
' do not match, the user is asked whether to edit the OZ mask; otherwise the flat list built by
' L_OZ_LIST is shown instead.
Imports GL.GLModule, GL.UFModule

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Tree"

    ''' <summary>
    ''' Fills DS_OZANZ, dtPOS/dvPOS, LEPO and the ANZ_OZ/ANZ_HT counters in one pass over dtKABPOS.
    ''' It relies on KAS113_LSHIFT rewriting the G_* fields for each row before they are read.
    ''' </summary>
    Private Sub L_OZ_TREE3()
        Try
            '* '* 0=Position  .| Pos | Menge/ME | Einzelpreis Ziel | Gesamtpreis _Ziel | Titel | Projekt
            '$ 1=Titel/Langtext
            Dim DS_OZANZ As DataSet = New DataSet
            ' Each deeper table repeats all parent key columns (S3, then S2, then S1) so the
            ' relations added after the loop can join on composite keys; TX holds the display text
            ' and OZ the raw outline number.
            Dim dt3stufen As DataTable = New DataTable
            dt3stufen.TableName = "st3"
            dt3stufen.Columns.Add("S3", GetType(String))
            dt3stufen.Columns.Add("TX", GetType(String))
            dt3stufen.Columns.Add("OZ", GetType(String))
            DS_OZANZ.Tables.Add(dt3stufen)

            Dim dt2stufen As DataTable = New DataTable
            dt2stufen.TableName = "st2"
            dt2stufen.Columns.Add("S3", GetType(String))
            dt2stufen.Columns.Add("S2", GetType(String))
            dt2stufen.Columns.Add("TX", GetType(String))
            dt2stufen.Columns.Add("OZ", GetType(String))
            DS_OZANZ.Tables.Add(dt2stufen)

            Dim dt1stufen As DataTable = New DataTable
            dt1stufen.TableName = "st1"
            dt1stufen.Columns.Add("S3", GetType(String))
            dt1stufen.Columns.Add("S2", GetType(String))
            dt1stufen.Columns.Add("S1", GetType(String))
            dt1stufen.Columns.Add("TX", GetType(String))
            dt1stufen.Columns.Add("OZ", GetType(String))
            DS_OZANZ.Tables.Add(dt1stufen)

            Dim dtStufePos As DataTable = New DataTable
            dtStufePos.TableName = "pos"
            dtStufePos.Columns.Add("S3", GetType(String))
            dtStufePos.Columns.Add("S2", GetType(String))
            dtStufePos.Columns.Add("S1", GetType(String))
            dtStufePos.Columns.Add("S0", GetType(String))
            dtStufePos.Columns.Add("TX", GetType(String))
            dtStufePos.Columns.Add("OZ", GetType(String))
            DS_OZANZ.Tables.Add(dtStufePos)

            ' Remembers the level of the last row written. 2 means a stage-3 row and 1 a stage-2
            ' row, so a position that follows one can get placeholder rows for the skipped levels.
            Dim OLDST As Integer = 0
            Dim MAX As Integer

            MAX = dtKABPOS.Rows.Count
            ' LEPO is cleared here so that the check at the end of the loop captures the first
            ' non-stage OZ.
            LEPO = ""

            Dim OZ, TX, HM As String
            Dim ANZ As Integer = 0
            Dim ANZHT As Integer = 0
            ' Flat per-row table with outline number, combined short and long text, quantity and
            ' unit; it is bound to FIANZ after the loop.
            dtPOS = New DataTable
            'create columns
            dtPOS.Columns.Add("DOZ", GetType(String))
            dtPOS.Columns.Add("OZ_", GetType(String))
            dtPOS.Columns.Add("TEX", GetType(String))
            dtPOS.Columns.Add("MEN", GetType(String))
            dtPOS.Columns.Add("ME_", GetType(String))
            dtPOS.Columns.Add("ALL", GetType(String))

            Dim i As Integer
            Dim i_mod As Integer
            For i = 0 To dtKABPOS.Rows.Count - 1
                'Progress Bar
                If dtKABPOS.Rows.Count < 100 Then
                    ' The progress step interval grows with the row count. For example, 750 rows
                    ' step the bar every 100 rows, which is 7 steps at i = 100 … 700.
                    i_mod = (i Mod 10)
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    i_mod = (i Mod 50)
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    i_mod = (i Mod 100)
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    i_mod = (i Mod 200)
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    i_mod = (i Mod 300)
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    i_mod = (i Mod 400)
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    i_mod = (i Mod 500)
                Else
                    i_mod = (i Mod 1000)
                End If
                ' The i > 0 test keeps the bar from stepping on the first row, where every Mod
                ' result is 0.
                If i_mod = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If

                OZ = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                TX = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim.Replace(vbCr & vbLf, " ")  '-> Zeilenumbruch entfernen...
                ' Splits OZ according to the project's OZ structure and sets the G_* fields that
                ' every branch below reads.
                Call KAS113_LSHIFT(OZ,
                                      G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                                      G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                '--> neu: Datatable mit OZ, Text, Menge, ME (für Fließtextübergabe WORD)
                Try
                    ' A failure while building this row's flat entry is swallowed, so that row is
                    ' missing from dtPOS but the tree build continues.
                    drPOS = dtPOS.NewRow
                    drPOS.Item("DOZ") = G_DROZ
                    drPOS.Item("OZ_") = dtKABPOS.Rows(i).Item("OZ")
                    drPOS.Item("TEX") = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(i).Item("LANG")).Trim
                    drPOS.Item("MEN") = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000")
                    ' A zero quantity formats as "0,000" only under a comma-decimal culture; only
                    ' in that case is it blanked.
                    If drPOS.Item("MEN") = "0,000" Then drPOS.Item("MEN") = ""
                    drPOS.Item("ME_") = iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim
                    drPOS.Item("ALL") = drPOS.Item("TEX") & drPOS.Item("MEN") & drPOS.Item("ME_")
                    dtPOS.Rows.Add(drPOS)
                Catch ex As Exception

                End Try
                '--> neu: Datatable mit OZ, Text, Menge, ME (für Fließtextübergabe WORD)

                '$ Format:   0=Titel/Langtext aufbereiten...

                '* --- Tree - View - Position ---------------------------- 
                If G_POS = "" Then
                    ' Rows without a position part are stage headings and show just the outline
                    ' number and short text.
                    HM = G_DROZ & " " & TX
                Else
                    ' Rows whose G_IND is "HT" are counted separately from ordinary positions;
                    ' both counters appear in ANZ_OZ and ANZ_HT after the loop.
                    If G_IND = "HT" Then
                        ANZHT = ANZHT + 1
                    Else
                        ANZ = ANZ + 1
                    End If

                    HM = Nothing

                    Dim L_Menge As Decimal
                    Dim L_Menge_ As String
                    Dim L_EP_ZIEL As Decimal
                    Dim L_EP_KAL As Decimal
                    Dim L_ZUS As String
                    Dim L_POS_ZUS As String

                    L_Menge = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE"))
                    If L_Menge = 0 Then
                        L_Menge_ = ""
                    Else
                        ' For example, a quantity of 12.5 with DIM "m" becomes "[12,500 m]" under
                        ' a comma-decimal culture.
                        L_Menge_ = "[" & iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim & "]"
                    End If

                    L_EP_ZIEL = iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL"))
                    L_EP_KAL = iBSDec(dtKABPOS.Rows(i).Item("EP_KAL"))
                    ' The target unit price takes precedence over the calculated one; if both are
                    ' zero, no price part is shown.
                    If L_EP_ZIEL <> 0 Then
                        L_ZUS = "[" & iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    ElseIf L_EP_KAL <> 0 Then
                        L_ZUS = "[" & iBSDec(dtKABPOS.Rows(i).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"
                    Else
                        L_ZUS = ""
                    End If

                    L_POS_ZUS = ""
                    '--> Textposition?
                    If iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(i).Item("POSART")) = 1 Then
                    Else
                        ' Any POSART other than "N" or 1 is looked up through L_LESE_PA. A
                        ' non-empty result is put in front of the quantity bracket, or stands
                        ' alone if there is no quantity.
                        Call L_LESE_PA(iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim, L_POS_ZUS)
                        If L_POS_ZUS = "" Then
                        Else
                            If L_Menge_ = "" Then
                                L_Menge_ = "[" & L_POS_ZUS & "]"
                            Else
                                L_Menge_ = "[" & L_POS_ZUS & "]" & L_Menge_
                            End If
                        End If
                    End If

                    ' The parts are joined with " · ", leaving out empty ones. For example,
                    ' "01.02.0030 · [12,500 m] · [45,00 €] · Aushub".
                    If L_ZUS <> "" And L_Menge_ <> "" Then
                        HM = G_DROZ & " · " & L_Menge_ & " · " & L_ZUS & " · " & TX
                    ElseIf L_ZUS <> "" Then
                        HM = G_DROZ & " · " & L_ZUS & " · " & TX
                    ElseIf L_Menge_ <> "" Then
                        HM = G_DROZ & " · " & L_Menge_ & " · " & TX
                    Else
                        HM = G_DROZ & " · " & TX
                    End If

                End If
                If G_POS <> "" Then
                    ' If a position directly follows a stage-3 row, placeholder st2 and st1 rows
                    ' built from the position's own keys are added, with "Fehlstufe" in the OZ
                    ' column. This gives the S2_S1 and S1_S0 relations parent rows to join to.
                    If OLDST = 2 Then
                        dt2stufen.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt1stufen.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If OLDST = 1 Then dt1stufen.Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")

                    ' An index part is appended to the position key as "_" plus G_IND, so
                    ' positions that differ only by index get distinct S0 values.
                    If G_IND = Nothing Then
                        dtStufePos.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS, HM, OZ)
                    Else
                        dtStufePos.Rows.Add(G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, HM, OZ)
                    End If
                    OLDST = 0

                ElseIf G_ST1 <> "" Then
                    ' A stage-1 row that directly follows a stage-3 row gets a placeholder st2
                    ' parent in the same way.
                    If OLDST = 2 Then dt2stufen.Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                    dt1stufen.Rows.Add(G_ST3, G_ST2, G_ST1, HM, OZ)
                    OLDST = 0
                ElseIf G_ST2 <> "" Then
                    ' A stage-2 row sets OLDST to 1 so that a following position gets a
                    ' placeholder stage-1 row.
                    dt2stufen.Rows.Add(G_ST3, G_ST2, HM, OZ)
                    OLDST = 1
                ElseIf G_ST3 <> "" Then
                    ' A stage-3 row sets OLDST to 2 so that following deeper rows can get
                    ' placeholders for both skipped levels.
                    dt3stufen.Rows.Add(G_ST3, HM, OZ)
                    OLDST = 2
                ElseIf G_POS = "" And G_IND <> "" Then
                    ' A row with only an index part is placed at the top level, keyed by G_IND,
                    ' with the index in front of the display text.
                    dt3stufen.Rows.Add(G_IND, G_IND & " " & HM, OZ)
                End If

                ' LEPO keeps the OZ of the first row whose KZ_STUFE is false.
                If LEPO = "" And (iBSBool(dtKABPOS.Rows(i).Item("KZ_STUFE")) = False) Then LEPO = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
            Next

            ANZ_OZ.Value = ANZ.ToString("####0")
            ANZ_HT.Value = ANZHT.ToString("####0")

            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Refresh()

            ' With the default constraints, adding each relation puts a unique constraint on the
            ' parent key columns and checks that every child key has a parent. Duplicate stage
            ' keys or orphaned children throw here and lead to the list fallback.
            Dim relParent As DataColumn() = {DS_OZANZ.Tables("st3").Columns("S3")}
            Dim relChild As DataColumn() = {DS_OZANZ.Tables("st2").Columns("S3")}
            Dim relSt3St2 As DataRelation
            relSt3St2 = New DataRelation("S3_S2", relParent, relChild)
            DS_OZANZ.Relations.Add(relSt3St2)

            Dim relParent1 As DataColumn() = {DS_OZANZ.Tables("st2").Columns("S3"), DS_OZANZ.Tables("st2").Columns("S2")}
            Dim relChild1 As DataColumn() = {DS_OZANZ.Tables("st1").Columns("S3"), DS_OZANZ.Tables("st1").Columns("S2")}
            Dim relSt2St1 As DataRelation
            relSt2St1 = New DataRelation("S2_S1", relParent1, relChild1)
            DS_OZANZ.Relations.Add(relSt2St1)

            Dim relParent2 As DataColumn() = {DS_OZANZ.Tables("st1").Columns("S3"), DS_OZANZ.Tables("st1").Columns("S2"), DS_OZANZ.Tables("st1").Columns("S1")}
            Dim relChild2 As DataColumn() = {DS_OZANZ.Tables("pos").Columns("S3"), DS_OZANZ.Tables("pos").Columns("S2"), DS_OZANZ.Tables("pos").Columns("S1")}
            Dim relSt1St0 As DataRelation
            relSt1St0 = New DataRelation("S1_S0", relParent2, relChild2)
            DS_OZANZ.Relations.Add(relSt1St0)

            ' The tree control gets the whole DataSet, which holds the four level tables and the
            ' relations between them.
            OZANZ.DataSource = DS_OZANZ

            '--> neu: Datatable mit OZ, Text, Menge, ME (für Fließtextübergabe WORD)
            Me.DS_OZANZ = DS_OZANZ
            ' The flat table is exposed through a DataView so that FIANZ can filter or sort it
            ' without changing dtPOS.
            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS
            '--> neu: Datatable mit OZ, Text, Menge, ME (für Fließtextübergabe WORD)

            If PROJEKT_NR = PROJEKT_REF Then
                ' When the project is its own reference project, the reference grid shares the
                ' same table and DataSet.
                dtKABPOS_REF = dtKABPOS
                ROANZ.DataSource = DS_OZANZ
            End If

        Catch ex As Exception
            ' Reached on any exception in the build, most likely when a relation's keys do not
            ' match. The dialog offers "OK" or editing the OZ mask.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die OZ Struktur des Projektes ist fehlerhaft [OZ Maske='" & OZMaske & "']! Es wird eine Liste erzeugt!")
            PutItemID(ASKText, "T1", "(Eventuell ist die Option 'Hinweistextpositionen überlesen' gesetzt?)")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "Ggf. Funktion 'Stufenprüfung' aufrufen.")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "OZ Maske bearbeiten")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            ' When ASK leaves DollarStatus at 2, the OZ mask function is opened and no list is
            ' built.
            If DollarStatus = 2 Then
                tsm_KABOZ111.PerformClick()
            Else
                '* Liste aufbereiten...
                P_TREE = False
                ' P_TREE is cleared before the fallback, so later code can tell that the flat
                ' list, not the tree, is shown.
                L_OZ_LIST()
            End If
        Finally

        End Try
    End Sub

#End Region

End Class
