' Builds and drives the nested outline grid of this form. L_OZ_TREE5 reads every row of dtKABPOS
' and splits each OZ via KAS113_LSHIFT into up to five heading levels plus a position and index.
' It files each row into one of six DataTables chained by DataRelations, so OZANZ shows a nested
' tree, and puts a flat copy into dtPOS for FIANZ. If building the tree throws, L_OZ_LIST is
' called instead. The event handlers turn keys, mouse actions and row activation on OZANZ into
' grid actions, expand heading rows whose OZ has no position part, and pass the selected OZ to
' L_ANZ_OZ through the shared fields OZAktuell and LEPO.
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' All six tables are filled before any relation is added, because each relation also creates
    ''' key constraints that are checked against the rows already present. Every key a child row
    ''' uses must therefore exist one level up, and the Fehlstufe placeholder rows exist to provide
    ''' it. Levels run from st5 (outermost) down to pos, and each table repeats all parent key
    ''' columns so the relations can match on them.
    ''' </summary>
    Private Sub L_OZ_TREE5()


        Try

            Dim dsTree As New DataSet

            '1. L_OZ_TREEFInsert: Datatable OZs erstellen

            Dim dtST5 As New DataTable
            dtST5.TableName = "st5"

            '1.2 Spalten definieren

            dtST5.Columns.Add("S5", GetType(System.String))
            dtST5.Columns.Add("TX", GetType(System.String))
            dtST5.Columns.Add("OZ", GetType(System.String))

            dsTree.Tables.Add(dtST5)

            Dim dtST4 As New DataTable
            dtST4.TableName = "st4"

            '1.2 Spalten definieren

            dtST4.Columns.Add("S5", GetType(System.String))
            dtST4.Columns.Add("S4", GetType(System.String))
            dtST4.Columns.Add("TX", GetType(System.String))
            dtST4.Columns.Add("OZ", GetType(System.String))

            dsTree.Tables.Add(dtST4)

            Dim dtST3 As New DataTable
            dtST3.TableName = "st3"

            '1.2 Spalten definieren

            dtST3.Columns.Add("S5", GetType(System.String))
            dtST3.Columns.Add("S4", GetType(System.String))
            dtST3.Columns.Add("S3", GetType(System.String))
            dtST3.Columns.Add("TX", GetType(System.String))
            dtST3.Columns.Add("OZ", GetType(System.String))

            dsTree.Tables.Add(dtST3)

            Dim dtST2 As New DataTable
            dtST2.TableName = "st2"

            '1.2 Spalten definieren

            dtST2.Columns.Add("S5", GetType(System.String))
            dtST2.Columns.Add("S4", GetType(System.String))
            dtST2.Columns.Add("S3", GetType(System.String))
            dtST2.Columns.Add("S2", GetType(System.String))
            dtST2.Columns.Add("TX", GetType(System.String))
            dtST2.Columns.Add("OZ", GetType(System.String))

            dsTree.Tables.Add(dtST2)

            Dim dtST1 As New DataTable
            dtST1.TableName = "st1"

            '1.2 Spalten definieren

            dtST1.Columns.Add("S5", GetType(System.String))
            dtST1.Columns.Add("S4", GetType(System.String))
            dtST1.Columns.Add("S3", GetType(System.String))
            dtST1.Columns.Add("S2", GetType(System.String))
            dtST1.Columns.Add("S1", GetType(System.String))
            dtST1.Columns.Add("TX", GetType(System.String))
            dtST1.Columns.Add("OZ", GetType(System.String))

            dsTree.Tables.Add(dtST1)

            Dim dtST0 As New DataTable
            ' Leaf table of positions. Its extra S0 column holds the position part, with the index
            ' if there is one, and OZ keeps the full source OZ that the handlers later read back
            ' from the active row.
            dtST0.TableName = "pos"

            '1.2 Spalten definieren

            dtST0.Columns.Add("S5", GetType(System.String))
            dtST0.Columns.Add("S4", GetType(System.String))
            dtST0.Columns.Add("S3", GetType(System.String))
            dtST0.Columns.Add("S2", GetType(System.String))
            dtST0.Columns.Add("S1", GetType(System.String))
            dtST0.Columns.Add("S0", GetType(System.String))
            dtST0.Columns.Add("TX", GetType(System.String))
            dtST0.Columns.Add("OZ", GetType(System.String))

            dsTree.Tables.Add(dtST0)

            Dim TEXT_ZUS As String
            ' Counts how many levels below the latest heading still have no row. A st5 heading
            ' sets 4, st4 sets 3, st3 sets 2 and st2 sets 1, while st1 headings and positions
            ' reset it to 0. The next deeper row uses the count to insert placeholder rows for the
            ' skipped levels.
            Dim FEHL_BRUECH As Integer = 0

            ' This remainder only throttles progress updates. The divisor grows with the row
            ' count, so the bar and status text are refreshed a bounded number of times.
            Dim Modulo As Int32

            LEPO = "" ' die letzte gelesene Pos

            ' Flat list of every read row, independent of the tree. It is rebuilt on each call and
            ' later wrapped in dvPOS for FIANZ, and all its columns are strings, so quantities are
            ' stored as formatted text.
            dtPOS = New DataTable
            dtPOS.Columns.Add("DOZ", GetType(System.String))
            dtPOS.Columns.Add("OZ_", GetType(System.String))
            dtPOS.Columns.Add("TEX", GetType(System.String))
            dtPOS.Columns.Add("MEN", GetType(System.String))
            dtPOS.Columns.Add("ME_", GetType(System.String))
            dtPOS.Columns.Add("ALL", GetType(System.String))


            ' Rows must be processed in source order, since FEHL_BRUECH carries state from one row
            ' to the next.
            For x = 0 To dtKABPOS.Rows.Count - 1

                '----------------------------------------------------------
                ' 28.04.2020 
                ' aktuell gelesene Pos anzeigen im Info-Area-Panel mit 
                ' Verwendung von Modulo lesen wir nur so viele Positionen
                ' 10 mit kleiner als 100 Pos
                ' 50 mit an und unter 500 Pos
                ' 100 bis 1.000 Pos
                ' stufenweise alle 1.000 Positionen ist vorgesehen
                '----------------------------------------------------------

                If dtKABPOS.Rows.Count < 100 Then
                    ' Example: with 250 rows the divisor is 50, so updates happen at x = 50, 100,
                    ' 150 and 200, and x = 0 is excluded below.
                    Modulo = x Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    Modulo = x Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    Modulo = x Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    Modulo = x Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    Modulo = x Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    Modulo = x Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    Modulo = x Mod 500
                Else
                    Modulo = x Mod 1000
                End If

                ' Refresh repaints the form inside the loop, so progress stays visible while the
                ' UI thread is busy reading.
                If Modulo = 0 And x > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & x & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()

                End If

                Dim DOZ As String = iBSStr(dtKABPOS.Rows(x)("OZ"))
                Dim OZText As String = iBSStr(dtKABPOS.Rows(x)("TEXT")).Trim.Replace(vbCrLf, " ") 'Leerzeichen als Trennzeichen, da Umbruch nicht möglich
                ' The code below reads G_ST5 to G_ST1 as the heading parts, G_POS and G_IND as
                ' position and index, and G_DROZ as the display OZ after this call, all taken from
                ' DOZ.
                Call KAS113_LSHIFT(DOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' Any failure while building the flat row is swallowed, so that row is missing
                ' from dtPOS while the tree still receives it.
                Try

                    drPOS = dtPOS.NewRow

                    drPOS("DOZ") = G_DROZ
                    drPOS("OZ_") = dtKABPOS.Rows(x)("OZ")
                    drPOS("TEX") = iBSStr(dtKABPOS.Rows(x)("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(x)("LANG")).Trim
                    ' Formatting uses the current culture. With German separators 1234.5 becomes
                    ' "1.234,500" and zero becomes "0,000", which the next check blanks out. That
                    ' check only matches when the decimal separator is a comma.
                    drPOS("MEN") = (iBSDec(dtKABPOS.Rows(x)("LV_MENGE"))).ToString("###,###,##0.000")

                    If drPOS("MEN") = "0,000" Then
                        drPOS("MEN") = ""
                    End If

                    drPOS("ME_") = iBSStr(dtKABPOS.Rows(x)("DIM")).Trim
                    ' ALL joins text, quantity and unit with no separator in between.
                    drPOS("ALL") = drPOS("TEX") & drPOS("MEN") & drPOS("ME_")

                    dtPOS.Rows.Add(drPOS)

                Catch ex As Exception

                End Try


                ' A non-empty print OZ is put in brackets in front of the text, e.g. "[A1]
                ' Excavation".
                If iBSStr(dtKABPOS.Rows(x)("DRUCK_OZ")).Trim <> "" Then
                    OZText = "[" & iBSStr(dtKABPOS.Rows(x)("DRUCK_OZ")).Trim & "] " & OZText
                End If

                Call KAS113_LSHIFT(DOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' letzte Pos aufschreiben
                If G_POS = "" Then
                    ' Heading rows (no position part) show only the display OZ and text, separated
                    ' by a space.
                    TEXT_ZUS = G_DROZ & " " & OZText
                Else

                    TEXT_ZUS = Nothing
                    Dim dtmp As String
                    ' For positions up to three bracketed parts are built: dtmp for quantity and
                    ' unit, dtmp2 for a unit price in euros, and dtmp3 for the position type from
                    ' L_LESE_PA.
                    If iBSDec(dtKABPOS.Rows(x)("LV_MENGE")) = 0 Then
                        dtmp = ""
                    Else
                        dtmp = "[" & iBSDec(dtKABPOS.Rows(x)("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(x)("DIM")).Trim & "]"

                    End If
                    Dim dtmp2 As String
                    ' EP_ZIEL takes priority. EP_KAL is shown only when EP_ZIEL is zero, and no
                    ' price is shown when both are zero.
                    If iBSDec(dtKABPOS.Rows(x)("EP_ZIEL")) <> 0 Then
                        dtmp2 = "[" & iBSDec(dtKABPOS.Rows(x)("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    ElseIf iBSDec(dtKABPOS.Rows(x)("EP_KAL")) <> 0 Then
                        dtmp2 = "[" & iBSDec(dtKABPOS.Rows(x)("EP_KAL")).ToString("###,###,##0.00") & " €]"
                    Else
                        dtmp2 = ""
                    End If
                    Dim dtmp3 As String = ""
                    ' POSART "N", and a POSART that iBSInt reads as 1, get no type text. For any
                    ' other value, a non-empty text returned in dtmp3 is placed directly in front
                    ' of the quantity part.
                    If iBSStr(dtKABPOS.Rows(x)("POSART")).Trim <> "N" And iBSInt(dtKABPOS.Rows(x)("POSART")) <> 1 Then
                        Call L_LESE_PA(iBSStr(dtKABPOS.Rows(x)("POSART")).Trim, dtmp3)
                        If dtmp3 = "" Then
                            'Nothing
                        Else
                            If dtmp = "" Then
                                dtmp = dtmp3
                            Else
                                dtmp = dtmp3 & dtmp
                            End If
                        End If
                    End If
                    ' Empty parts are left out along with their separator. Example with German
                    ' separators: quantity 12 m and EP_ZIEL 45.5 give G_DROZ · [12,000 m] · [45,50
                    ' €] · text. With no quantity and no price, only G_DROZ · text remains.
                    If dtmp2 <> "" And dtmp <> "" Then
                        TEXT_ZUS = G_DROZ & " · " & dtmp & " · " & dtmp2 & " · " & OZText
                    ElseIf dtmp2 <> "" Then
                        TEXT_ZUS = G_DROZ & " · " & dtmp2 & " · " & OZText
                    ElseIf dtmp <> "" Then
                        TEXT_ZUS = G_DROZ & " · " & dtmp & " · " & OZText
                    Else
                        TEXT_ZUS = G_DROZ & " · " & OZText
                    End If

                End If

                ' A position goes into pos. Before that, placeholder rows are added for each level
                ' that FEHL_BRUECH marks as skipped since the last heading, so every relation
                ' finds a parent for the new row. Placeholders carry "Fehlstufe" in OZ and the
                ' level parts joined by dots as TX.
                If G_POS <> "" Then

                    ' Example: an st5 heading followed directly by a position leaves FEHL_BRUECH
                    ' at 4, so st4, st3, st2 and st1 each get one placeholder built from the
                    ' position's own key parts.
                    If FEHL_BRUECH = 4 Then
                        dtST4.Rows.Add(New Object() {G_ST5, G_ST4, G_ST4, "Fehlstufe"})
                        dtST3.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe"})
                        dtST2.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe"})
                        dtST1.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe"})
                    End If

                    If FEHL_BRUECH = 3 Then
                        dtST3.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe"})
                        dtST2.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe"})
                        dtST1.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe"})
                    End If

                    If FEHL_BRUECH = 2 Then
                        dtST2.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe"})
                        dtST1.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe"})
                    End If

                    If FEHL_BRUECH = 1 Then
                        dtST1.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe"})
                    End If

                    ' Without an index the position part alone becomes the S0 key; with one, the
                    ' key is position, underscore, index. In VB, comparing a String with Nothing
                    ' is also true for an empty string.
                    If G_IND = Nothing Then
                        dtST0.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, TEXT_ZUS, DOZ})
                    Else
                        dtST0.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, TEXT_ZUS, DOZ})
                    End If
                    FEHL_BRUECH = 0
                    'Add Pos

                Else

                    ' A heading row goes into the table of its deepest non-empty level, checked
                    ' from st1 outward. FEHL_BRUECH is then set to the number of levels still
                    ' below that heading.
                    If G_ST1 <> "" Then


                        If FEHL_BRUECH = 3 Then
                            dtST3.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe"})
                        End If
                        ' Before an st1 heading, a value of 3 adds st3 and st2 placeholders, and a
                        ' value of 2 or 4 adds only the st2 placeholder.
                        If FEHL_BRUECH >= 2 Then
                            dtST2.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe"})
                        End If

                        dtST1.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, TEXT_ZUS, DOZ})
                        FEHL_BRUECH = 0

                    ElseIf G_ST2 <> "" Then

                        If FEHL_BRUECH = 3 Then
                            dtST3.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe"})
                        End If

                        dtST2.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, TEXT_ZUS, DOZ})
                        ' An st2 heading leaves only st1 below it unfilled, hence 1.
                        FEHL_BRUECH = 1

                    ElseIf G_ST3 <> "" Then

                        dtST3.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, TEXT_ZUS, DOZ})
                        FEHL_BRUECH = 2

                    ElseIf G_ST4 <> "" Then

                        dtST4.Rows.Add(New Object() {G_ST5, G_ST4, TEXT_ZUS, DOZ})
                        FEHL_BRUECH = 3

                    ElseIf G_ST5 <> "" Then

                        dtST5.Rows.Add(New Object() {G_ST5, TEXT_ZUS, DOZ})
                        ' An st5 heading opens a new outer branch, and all four levels below it
                        ' are still empty.
                        FEHL_BRUECH = 4

                    ElseIf G_POS = "" And G_IND <> "" Then

                        ' indirekte Untertexte oder Positionen 
                        dtST4.Rows.Add(New Object() {G_IND, G_IND & " " & TEXT_ZUS, DOZ})

                    End If

                End If


                ' LEPO ends up holding the OZ of the first row whose KZ_STUFE is false. Once set,
                ' it is not overwritten in this loop.
                If LEPO = "" And iBSBool(dtKABPOS.Rows(x)("KZ_STUFE")) = False Then
                    LEPO = iBSStr(dtKABPOS.Rows(x)("OZ"))
                End If

            Next x

            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Me.Refresh()
            '1.3 Relation zwischen ST5 und ST4 herstellen
            Dim parentColumnsST5 As DataColumn() = New DataColumn() _
                {dsTree.Tables("st5").Columns("S5")}
            Dim childColumnsST4 As DataColumn() = New DataColumn() _
                {dsTree.Tables("st4").Columns("S5")}

            ' A DataRelation built with this constructor also creates a unique constraint on the
            ' parent columns and a foreign key on the child columns. A child key with no matching
            ' parent row, or a duplicate parent key, therefore throws here, and the catch below
            ' switches to the flat list.
            Dim relationST4 As DataRelation = New DataRelation("S5_S4", _
                parentColumnsST5, childColumnsST4)
            dsTree.Relations.Add(relationST4)

            '1.4 Relation zwischen ST4 und ST3 herstellen
            'ParentColumns die ChildColumns-Reihenfolge muss stimmen ;-)
            Dim parentColumnsST4 As DataColumn() = New DataColumn() _
                {dsTree.Tables("st4").Columns("S5"), _
                 dsTree.Tables("st4").Columns("S4")}
            Dim childColumnsST3 As DataColumn() = New DataColumn() _
                {dsTree.Tables("st3").Columns("S5"), _
                 dsTree.Tables("st3").Columns("S4")}

            Dim relationst3 As DataRelation = New DataRelation("S4_S3", _
                parentColumnsST4, childColumnsST3)
            dsTree.Relations.Add(relationst3)

            '1.5 Relation zwischen ST3 und ST2 herstellen
            'ParentColumns die ChildColumns-Reihenfolge muss stimmen ;-)
            Dim parentColumnsST3 As DataColumn() = New DataColumn() _
                {dsTree.Tables("st3").Columns("S5"), _
                 dsTree.Tables("st3").Columns("S4"), _
                dsTree.Tables("st3").Columns("S3")}
            Dim childColumnsST2 As DataColumn() = New DataColumn() _
                {dsTree.Tables("st2").Columns("S5"), _
                 dsTree.Tables("st2").Columns("S4"), _
                dsTree.Tables("st2").Columns("S3")}

            Dim relationst2 As DataRelation = New DataRelation("S3_S2", _
                parentColumnsST3, childColumnsST2)
            dsTree.Relations.Add(relationst2)

            '1.6 Relation zwischen ST2 und ST1 herstellen
            'ParentColumns die ChildColumns-Reihenfolge muss stimmen ;-)
            Dim parentColumnsST2 As DataColumn() = New DataColumn() _
                {dsTree.Tables("st2").Columns("S5"), _
                 dsTree.Tables("st2").Columns("S4"), _
                dsTree.Tables("st2").Columns("S3"), _
                dsTree.Tables("st2").Columns("S2")}
            Dim childColumnsST1 As DataColumn() = New DataColumn() _
                {dsTree.Tables("st1").Columns("S5"), _
                  dsTree.Tables("st1").Columns("S4"), _
                  dsTree.Tables("st1").Columns("S3"), _
                  dsTree.Tables("st1").Columns("S2")}

            Dim relationST1 As DataRelation = New DataRelation("S2_S1", _
                parentColumnsST2, childColumnsST1)
            dsTree.Relations.Add(relationST1)

            '1.6 Relation zwischen ST1 und POS herstellen
            'ParentColumns die ChildColumns-Reihenfolge muss stimmen ;-)
            Dim parentColumnsST1 As DataColumn() = New DataColumn() _
                {dsTree.Tables("st1").Columns("S5"), _
                 dsTree.Tables("st1").Columns("S4"), _
                dsTree.Tables("st1").Columns("S3"), _
                dsTree.Tables("st1").Columns("S2"), _
                dsTree.Tables("st1").Columns("S1")}
            Dim childColumnsPOS As DataColumn() = New DataColumn() _
                {dsTree.Tables("pos").Columns("S5"), _
                  dsTree.Tables("pos").Columns("S4"), _
                  dsTree.Tables("pos").Columns("S3"), _
                  dsTree.Tables("pos").Columns("S2"), _
                  dsTree.Tables("pos").Columns("S1")}

            Dim relationpos As DataRelation = New DataRelation("S1_S0", _
                parentColumnsST1, childColumnsPOS)
            dsTree.Relations.Add(relationpos)

            ' The grid gets the whole DataSet, so the relations define the nested bands under the
            ' outer level.
            OZANZ.DataSource = dsTree

            dvPOS = New DataView(dtPOS)

            FIANZ.DataSource = dvPOS

        Catch ex As Exception
            ' Any error while reading, formatting or relating lands here. The partly filled dsTree
            ' is then not bound, and L_OZ_LIST is shown instead.
            Call L_OZ_LIST()
        End Try


    End Sub


    ''' <summary>
    ''' Maps key codes to grid actions: 38/40 move up and down, 39/37 expand and collapse, 33/34
    ''' page, 36/35 are Home and End, 116/117 are F5 and F6, and Enter opens the selected entry. Up,
    ''' Down, the page keys, Home and End set Handled so the grid does not also move on its own.
    ''' </summary>
    Private Sub OZANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown

        'KeyValue...
        'Enter|13,Pfeiltasten|37,39,38,40,Pos1_36_Pos1,PageUP,Down
        Select Case e.KeyValue

            Case Is = 38

                OZANZ.PerformAction(UltraGridAction.AboveCell)
                e.Handled = True

            Case Is = 40

                OZANZ.PerformAction(UltraGridAction.BelowCell)
                e.Handled = True

            Case Is = 39

                OZANZ.PerformAction(UltraGridAction.ExpandRow)

            Case Is = 37

                OZANZ.PerformAction(UltraGridAction.CollapseRow)

                ' After the current row is collapsed, every row of the grid is collapsed too,
                ' including nested ones.
                OZANZ.Rows.CollapseAll(True)

            Case Is = 34
                OZANZ.PerformAction(UltraGridAction.PageDownCell)
                e.Handled = True

            Case Is = 33
                OZANZ.PerformAction(UltraGridAction.PageUpCell)
                e.Handled = True

            Case Is = System.Windows.Forms.Keys.Enter

                Try

                    ' If this read fails, OZAktuell keeps the value of the last successful read,
                    ' and the steps after the Try use that value.
                    OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
                    Call KAS113_LSHIFT_REF(OZAktuell, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                    ' An empty position part marks a heading row, which is expanded so its
                    ' children show. Positions stay as they are.
                    If REF_POS = "" Then
                        If OZANZ.ActiveRow.Expanded = True Then
                        Else
                            OZANZ.PerformAction(UltraGridAction.ExpandRow)
                        End If

                    End If
                Catch EX As Exception
                    ' Fallback when reading or splitting fails: the active row is expanded only if
                    ' one exists and it is still collapsed.
                    If OZANZ.ActiveRow Is Nothing OrElse OZANZ.ActiveRow.Expanded = True Then
                    Else
                        OZANZ.PerformAction(UltraGridAction.ExpandRow)
                    End If
                End Try


                ' AufSetzenMit = "TL" is set only on this Enter path, not when a row is activated
                ' by mouse or arrow key. LEPO stores the chosen OZ before L_ANZ_OZ displays it.
                AufSetzenMit = "TL"
                LEPO = OZAktuell
                Call L_ANZ_OZ(OZAktuell)


            Case Is = 36

                ' Home first runs the expand toolbar button, then jumps to the first row.
                tsb_EXPAND.PerformClick()
                OZANZ.PerformAction(UltraGridAction.FirstRowInGrid)

                e.Handled = True


            Case Is = 35
                OZANZ.PerformAction(UltraGridAction.LastRowInGrid)

                e.Handled = True

            ' F5 and F6 move focus back to the grid, then trigger the buttons of the same name.
            Case Is = 116
                OZANZ.Focus()
                F5.PerformClick()
            Case Is = 117
                OZANZ.Focus()
                F6.PerformClick()


        End Select

    End Sub

    ''' <summary>
    ''' Hovering gives the grid keyboard focus, so the key handler above gets keys without a click.
    ''' </summary>
    Private Sub OZANZ_MouseHover(sender As Object, e As EventArgs) Handles OZANZ.MouseHover
        OZANZ.Focus()
    End Sub

    ''' <summary>
    ''' Leaving the grid re-enables TLEIN and GB_OZ.
    ''' </summary>
    Private Sub OZANZ_MouseLeave(sender As Object, e As EventArgs) Handles OZANZ.MouseLeave

        TLEIN.Enabled = True
        GB_OZ.Enabled = True


    End Sub

    ''' <summary>
    ''' Scrolling sets KeineEvents to True. Nothing shown here sets it back.
    ''' </summary>
    Private Sub OZANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles OZANZ.AfterRowRegionScroll

        KeineEvents = True


    End Sub

    ''' <summary>
    ''' Double-click only toggles the active row. Unlike Enter and row activation, it loads no OZ.
    ''' </summary>
    Private Sub OZANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OZANZ.MouseDoubleClick

        If OZANZ.ActiveRow Is Nothing Then Exit Sub

        If OZANZ.ActiveRow.Expanded = True Then
            OZANZ.PerformAction(UltraGridAction.CollapseRow)
        Else
            OZANZ.PerformAction(UltraGridAction.ExpandRow)
        End If

    End Sub

    ''' <summary>
    ''' Every row change, by mouse or keyboard, expands heading rows and loads the new row's OZ
    ''' through L_ANZ_OZ, so the arrow keys above both move and display.
    ''' </summary>
    Private Sub OZANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterRowActivate

        ' While StartMerker is True, activation does nothing and no OZ is loaded.
        If StartMerker = True Then Exit Sub

        If OZANZ.ActiveRow Is Nothing = True Then Exit Sub


        Try

            OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
            Call KAS113_LSHIFT_REF(OZAktuell, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

            If REF_POS = "" Then
                If OZANZ.ActiveRow.Expanded = True Then
                Else
                    OZANZ.PerformAction(UltraGridAction.ExpandRow)
                End If

            End If
        Catch EX As Exception
            If OZANZ.ActiveRow.Expanded = True Then
            Else
                OZANZ.PerformAction(UltraGridAction.ExpandRow)
            End If
        End Try


        LEPO = OZAktuell
        Call L_ANZ_OZ(OZAktuell)
        ' Focus returns to the grid after L_ANZ_OZ, so keys keep reaching OZANZ.
        OZANZ.Focus()


    End Sub

    ''' <summary>
    ''' Stores the active row's height in ozanz_zh and shows the number in the status text. This is
    ''' skipped while StartMerker is True.
    ''' </summary>
    Private Sub OZANZ_AfterRowResize(sender As Object, e As RowEventArgs) Handles OZANZ.AfterRowResize
        If StartMerker = True Then Exit Sub
        ozanz_zh = iBSInt(OZANZ.ActiveRow.Height)

        iBS_SetStatusText(ozanz_zh)

    End Sub

End Class
