' Turns the rows of dtKABPOS into two bound views: a DataSet of five heading tables plus a
' position table linked by DataRelations, shown hierarchically in OZANZ (and in ROANZ for the
' reference project), and a flat table dtPOS shown through dvPOS in FIANZ. For each row,
' KAS113_LSHIFT splits the OZ into the shared G_ fields, and those fields decide which level table
' receives the row. If building or relating the tables throws, the user is asked and the code
' either opens tsm_KABOZ111 or falls back to L_OZ_LIST. The OZANZ handlers then drive navigation
' by key, reusing the same G_ fields through KAS113_LSHIFT_REF and setting the
' AfterRowRegionScroll flag.
Imports System.Data.OleDb
Imports Ionic.Zip
Imports ALOAHA_ZUGFERD
Imports combit.ListLabel27
Imports Infragistics.Documents.Excel

Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports System.Math

Imports System.Convert
Imports GL

Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Fills the tree and the list in one pass over dtKABPOS in row order, so a heading must come
    ''' before the rows under it. Each level table holds one more key column than the one above (st5
    ''' only S5, pos S5 through S0), and every child table repeats all parent keys so the composite
    ''' relations can join them later.
    ''' </summary>
    Private Sub L_OZ_TREE5()
        Try
            Dim ds As New DataSet

            Dim dt15 As New DataTable
            dt15.TableName = "st5"
            dt15.Columns.Add("S5", GetType(String))
            dt15.Columns.Add("TX", GetType(String))
            dt15.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt15)

            Dim dt14 As New DataTable
            dt14.TableName = "st4"
            dt14.Columns.Add("S5", GetType(String))
            dt14.Columns.Add("S4", GetType(String))
            dt14.Columns.Add("TX", GetType(String))
            dt14.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt14)

            Dim dt13 As New DataTable
            dt13.TableName = "st3"
            dt13.Columns.Add("S5", GetType(String))
            dt13.Columns.Add("S4", GetType(String))
            dt13.Columns.Add("S3", GetType(String))
            dt13.Columns.Add("TX", GetType(String))
            dt13.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt13)

            Dim dt12 As New DataTable
            dt12.TableName = "st2"
            dt12.Columns.Add("S5", GetType(String))
            dt12.Columns.Add("S4", GetType(String))
            dt12.Columns.Add("S3", GetType(String))
            dt12.Columns.Add("S2", GetType(String))
            dt12.Columns.Add("TX", GetType(String))
            dt12.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt12)

            Dim dt11 As New DataTable
            dt11.TableName = "st1"
            dt11.Columns.Add("S5", GetType(String))
            dt11.Columns.Add("S4", GetType(String))
            dt11.Columns.Add("S3", GetType(String))
            dt11.Columns.Add("S2", GetType(String))
            dt11.Columns.Add("S1", GetType(String))
            dt11.Columns.Add("TX", GetType(String))
            dt11.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt11)

            Dim dt10 As New DataTable
            dt10.TableName = "pos"
            dt10.Columns.Add("S5", GetType(String))
            dt10.Columns.Add("S4", GetType(String))
            dt10.Columns.Add("S3", GetType(String))
            dt10.Columns.Add("S2", GetType(String))
            dt10.Columns.Add("S1", GetType(String))
            dt10.Columns.Add("S0", GetType(String))
            dt10.Columns.Add("TX", GetType(String))
            dt10.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt10)

            ' ierror counts how many heading levels below the last seen heading have not yet
            ' appeared. It starts at 0 and is set to 4 after an st5 row, 3 after st4, 2 after st3,
            ' 1 after st2, and 0 after st1 or a position.
            Dim ierror As Integer
            Dim iREST As Integer
            Dim iZeile As Integer
            Dim iZ As Integer

            Dim impKennz As String
            iZeile = 0
            Dim iDATA As Integer
            iDATA = dtKABPOS.Rows.Count
            LEPO = ""

            Dim OZ As String
            Dim OZ_TEXT As String
            Dim OZ_TEXT_LANG As String
            Dim OZ_TEXT_ALL As String
            Dim QUERY As String
            Dim LONG_TEXT As String

            Dim iANZPOS As Integer
            Dim iANZHT As Integer
            iANZPOS = 0
            iANZHT = 0

            'Positionen nach drPOS schreiben und an DataGrid anbinden
            dtPOS = New DataTable
            dtPOS.Columns.Add("DOZ", GetType(String))
            dtPOS.Columns.Add("OZ_", GetType(String))
            dtPOS.Columns.Add("TEX", GetType(String))
            dtPOS.Columns.Add("MEN", GetType(String))
            dtPOS.Columns.Add("ME_", GetType(String))
            dtPOS.Columns.Add("ALL", GetType(String))

            ' The progress interval grows with the row count. With 250 rows the divisor is 50, so
            ' UPB steps and the status text updates at rows 50, 100, 150 and 200; row 0 is
            ' skipped.
            For iZ = 0 To dtKABPOS.Rows.Count - 1
                If dtKABPOS.Rows.Count < 100 Then
                    iREST = iZ Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    iREST = iZ Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    iREST = iZ Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    iREST = iZ Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    iREST = iZ Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    iREST = iZ Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    iREST = iZ Mod 500
                Else
                    iREST = iZ Mod 1000
                End If

                If iREST = 0 And iZ > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & iZ & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If
                OZ = iBSStr(dtKABPOS.Rows(iZ).Item("OZ"))
                ' The short text has its line breaks flattened to spaces, so tree labels stay on
                ' one line.
                OZ_TEXT = iBSStr(dtKABPOS.Rows(iZ).Item("TEXT")).Trim.Replace(ControlChars.CrLf, Chr(32))

                ' Fills the shared G_ fields from this OZ; every branch below reads them, so they
                ' must be set here before any table row is built.
                Call KAS113_LSHIFT(OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                                   G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' A row that fails to convert is left out of dtPOS and the loop carries on, so the
                ' flat list can hold fewer rows than the tree.
                Try
                    drPOS = dtPOS.NewRow
                    drPOS.Item("DOZ") = G_DROZ
                    drPOS.Item("OZ_") = dtKABPOS.Rows(iZ).Item("OZ")
                    ' TEX keeps short and long text separated by a carriage return, unlike the
                    ' tree label, which uses only the short text.
                    drPOS.Item("TEX") = iBSStr(dtKABPOS.Rows(iZ).Item("TEXT")).Trim & ControlChars.Cr & iBSStr(dtKABPOS.Rows(iZ).Item("LANG")).Trim

                    drPOS.Item("MEN") = iBSDec(dtKABPOS.Rows(iZ).Item("LV_MENGE")).ToString("###,###,##0.000")
                    ' A zero quantity formats as "0,000" under a culture with comma decimals and
                    ' is then shown blank; ALL below joins text, quantity and unit into one
                    ' string.
                    If drPOS.Item("MEN") = "0,000" Then drPOS.Item("MEN") = ""
                    drPOS.Item("ME_") = iBSStr(dtKABPOS.Rows(iZ).Item("DIM")).Trim

                    drPOS.Item("ALL") = drPOS.Item("TEX") & drPOS.Item("MEN") & drPOS.Item("ME_")
                    dtPOS.Rows.Add(drPOS)

                Catch ex As Exception
                End Try

                ' An empty G_POS marks a heading entry, labelled with just G_DROZ and the text.
                ' Otherwise the row is a position, counted under ANZ_HT when G_IND is "HT" and
                ' under ANZ_OZ otherwise.
                If G_POS = "" Then
                    OZ_TEXT_LANG = G_DROZ & Chr(32) & OZ_TEXT
                Else
                    If G_IND = "HT" Then
                        iANZHT += 1
                    Else
                        iANZPOS += 1
                    End If
                    OZ_TEXT_LANG = Nothing
                    Dim LV_MENGE As String
                    ' Bracketed parts are built only for non-zero values; for the price, EP_ZIEL
                    ' wins over EP_KAL.
                    If iBSDec(dtKABPOS.Rows(iZ).Item("LV_MENGE")) = 0 Then
                        LV_MENGE = ""
                    Else
                        LV_MENGE = "[" & iBSDec(dtKABPOS.Rows(iZ).Item("LV_MENGE")).ToString("###,###,##0.000") & Chr(32) & iBSStr(dtKABPOS.Rows(iZ).Item("DIM")).Trim & "]"
                    End If
                    Dim EP_ALL As String
                    If iBSDec(dtKABPOS.Rows(iZ).Item("EP_ZIEL")) <> 0 Then
                        EP_ALL = "[" & iBSDec(dtKABPOS.Rows(iZ).Item("EP_ZIEL")).ToString("###,###,##0.00") & Chr(32) & "€]"
                    ElseIf iBSDec(dtKABPOS.Rows(iZ).Item("EP_KAL")) <> 0 Then
                        EP_ALL = "[" & iBSDec(dtKABPOS.Rows(iZ).Item("EP_KAL")).ToString("###,###,##0.00") & Chr(32) & "€]"
                    Else
                        EP_ALL = ""
                    End If
                    Dim PAText As String = ""
                    'POSART
                    If iBSStr(dtKABPOS.Rows(iZ).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(iZ).Item("POSART")) = 1 Then
                    Else
                        L_LESE_PA(iBSStr(dtKABPOS.Rows(iZ).Item("POSART")).Trim, PAText)
                        If PAText = "" Then
                        Else
                            If LV_MENGE = "" Then
                                LV_MENGE = "[" & PAText & "]"
                            Else
                                LV_MENGE = "[" & PAText & "]" & LV_MENGE
                            End If
                        End If
                    End If
                    ' Worked label: quantity 12.5 in m and EP_ZIEL 3.4 give G_DROZ followed by " ·
                    ' [12,500 m] · [3,40 €] · " and the text, under a comma-decimal culture. A
                    ' missing part drops out together with its separator.
                    If EP_ALL <> "" And LV_MENGE <> "" Then
                        OZ_TEXT_LANG = G_DROZ & Chr(32) & "·" & Chr(32) & LV_MENGE & Chr(32) & "·" & Chr(32) & EP_ALL & Chr(32) & "·" & Chr(32) & OZ_TEXT
                    ElseIf EP_ALL <> "" Then
                        OZ_TEXT_LANG = G_DROZ & Chr(32) & "·" & Chr(32) & EP_ALL & Chr(32) & "·" & Chr(32) & OZ_TEXT
                    ElseIf LV_MENGE <> "" Then
                        OZ_TEXT_LANG = G_DROZ & Chr(32) & "·" & Chr(32) & LV_MENGE & Chr(32) & "·" & Chr(32) & OZ_TEXT
                    Else
                        OZ_TEXT_LANG = G_DROZ & Chr(32) & "·" & Chr(32) & OZ_TEXT
                    End If
                End If

                ' A position under a heading that skipped levels first adds "Fehlstufe"
                ' placeholder rows for each level still missing, with the level keys joined by
                ' dots as text, so every pos row finds a parent once the relations are added.
                ' ierror is then reset, so later positions under the same heading add no more
                ' placeholders. Example: after an st3 heading ierror is 2, so one placeholder goes
                ' into st2 and one into st1.
                If G_POS <> "" Then
                    If ierror = 4 Then
                        dt14.Rows.Add(G_ST5, G_ST4, G_ST4, "Fehlstufe")
                        dt13.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dt12.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt11.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If ierror = 3 Then
                        dt13.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dt12.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt11.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If ierror = 2 Then
                        dt12.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt11.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If ierror = 1 Then
                        dt11.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' The pos key is G_POS alone, or G_POS and G_IND joined by an underscore; in
                    ' VB an empty string compares equal to vbNullString.
                    If G_IND = vbNullString Then
                        dt10.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, OZ_TEXT_LANG, OZ)
                    Else
                        dt10.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, OZ_TEXT_LANG, OZ)
                    End If
                    ierror = 0

                ElseIf G_ST1 <> "" Then
                    If ierror = 4 Then dt14.Rows.Add(G_ST5, G_ST4, G_ST4, "Fehlstufe")
                    If ierror >= 3 Then dt13.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    If ierror >= 2 Then dt12.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                    dt11.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, OZ_TEXT_LANG, OZ)
                    ierror = 0

                ElseIf G_ST2 <> "" Then
                    If ierror = 3 Then dt13.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    dt12.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, OZ_TEXT_LANG, OZ)
                    ierror = 1

                ElseIf G_ST3 <> "" Then
                    dt13.Rows.Add(G_ST5, G_ST4, G_ST3, OZ_TEXT_LANG, OZ)
                    ierror = 2

                ElseIf G_ST4 <> "" Then
                    dt14.Rows.Add(G_ST5, G_ST4, OZ_TEXT_LANG, OZ)
                    ierror = 3

                ElseIf G_ST5 <> "" Then
                    dt15.Rows.Add(G_ST5, OZ_TEXT_LANG, OZ)
                    ierror = 4

                ElseIf G_POS = "" And G_IND <> "" Then
                    dt14.Rows.Add(G_IND, G_IND & Chr(32) & OZ_TEXT_LANG, OZ)

                End If

                ' LEPO ends up as the OZ of the first row whose KZ_STUFE is false, or stays empty
                ' when there is none; it is cleared before the loop.
                If LEPO = "" And iBSBool(dtKABPOS.Rows(iZ).Item("KZ_STUFE")) = False Then
                    LEPO = iBSStr(dtKABPOS.Rows(iZ).Item("OZ"))
                End If

            Next

            ' The counts are shown only after the loop, so they include every position, even one
            ' whose dtPOS row failed.
            ANZ_OZ.Value = iANZPOS.ToString("####0")
            ANZ_HT.Value = iANZHT.ToString("####0")

            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Refresh()

            ' Each relation joins on all keys of the parent level, so a child matches only under
            ' its full path. Adding a relation also checks the data: a child key without a parent
            ' row, or a parent key repeated within its table, throws and lands in the Catch below.
            Dim parentColumn1() As DataColumn = New DataColumn() {ds.Tables("st5").Columns("S5")}
            Dim childColumn1() As DataColumn = New DataColumn() {ds.Tables("st4").Columns("S5")}
            Dim Relation1 As DataRelation = New DataRelation("S5_S4", parentColumn1, childColumn1)
            ds.Relations.Add(Relation1)

            Dim parentColumn2() As DataColumn = New DataColumn() {ds.Tables("st4").Columns("S5"), ds.Tables("st4").Columns("S4")}
            Dim childColumn2() As DataColumn = New DataColumn() {ds.Tables("st3").Columns("S5"), ds.Tables("st3").Columns("S4")}
            Dim Relation2 As DataRelation = New DataRelation("S4_S3", parentColumn2, childColumn2)
            ds.Relations.Add(Relation2)

            Dim parentColumn3() As DataColumn = New DataColumn() {ds.Tables("st3").Columns("S5"), ds.Tables("st3").Columns("S4"), ds.Tables("st3").Columns("S3")}
            Dim childColumn3() As DataColumn = New DataColumn() {ds.Tables("st2").Columns("S5"), ds.Tables("st2").Columns("S4"), ds.Tables("st2").Columns("S3")}
            Dim Relation3 As DataRelation = New DataRelation("S3_S2", parentColumn3, childColumn3)
            ds.Relations.Add(Relation3)

            Dim parentColumn4() As DataColumn = New DataColumn() {ds.Tables("st2").Columns("S5"), ds.Tables("st2").Columns("S4"), ds.Tables("st2").Columns("S3"), ds.Tables("st2").Columns("S2")}
            Dim childColumn4() As DataColumn = New DataColumn() {ds.Tables("st1").Columns("S5"), ds.Tables("st1").Columns("S4"), ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2")}
            Dim Relation4 As DataRelation = New DataRelation("S2_S1", parentColumn4, childColumn4)
            ds.Relations.Add(Relation4)

            Dim parentColumn5() As DataColumn = New DataColumn() {ds.Tables("st1").Columns("S5"), ds.Tables("st1").Columns("S4"), ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            Dim childColumn5() As DataColumn = New DataColumn() {ds.Tables("pos").Columns("S5"), ds.Tables("pos").Columns("S4"), ds.Tables("pos").Columns("S3"), ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}
            Dim Relation5 As DataRelation = New DataRelation("S1_S0", parentColumn5, childColumn5)
            ds.Relations.Add(Relation5)

            ' OZANZ is given the whole DataSet, so the related tables appear as nested bands
            ' starting from st5, the first table added. DS_OZANZ keeps a reference to the same
            ' object.
            OZANZ.DataSource = ds
            DS_OZANZ = ds

            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS

            ' Only for the reference project do dtKABPOS_REF and ROANZ receive the same table and
            ' DataSet objects, not copies.
            If PROJEKT_NR = PROJEKT_REF Then
                dtKABPOS_REF = dtKABPOS
                ROANZ.DataSource = ds
            End If

        Catch ex As Exception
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

            If DollarStatus = 2 Then
                tsm_KABOZ111.PerformClick()
            Else
                P_TREE = False
                L_OZ_LIST()
            End If
        Finally

        End Try
    End Sub

    Private Sub OZANZ_GotFocus(sender As Object, e As System.EventArgs) Handles OZANZ.GotFocus
        iBS_SetStatusText("Wählen Sie die Position")
        Refresh()
    End Sub

    ''' <summary>
    ''' The up, down and page keys mark the key as handled after running the grid action; left and
    ''' right leave it unhandled.
    ''' </summary>
    Private Sub OZANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles OZANZ.KeyDown
        'Cursor nach rechts
        If e.KeyValue = 39 Then
            OZANZ.PerformAction(UltraGridAction.ExpandRow)
            'Cursor nach links
        ElseIf e.KeyValue = 37 Then
            ' Left collapses the active row and then all rows at every depth, leaving only the top
            ' level visible.
            OZANZ.PerformAction(UltraGridAction.CollapseRow)
            OZANZ.Rows.CollapseAll(True)
            'BildAuf
        ElseIf e.KeyValue = 33 Then
            OZANZ.PerformAction(UltraGridAction.PageUpRow)
            e.Handled = True
            'BildAb
        ElseIf e.KeyValue = 34 Then
            OZANZ.PerformAction(UltraGridAction.PageDownRow)
            e.Handled = True

            'Cursor rauf
        ElseIf e.KeyValue = 38 Then
            OZANZ.PerformAction(UltraGridAction.AboveRow)
            e.Handled = True
            'Cursor runter
        ElseIf e.KeyValue = 40 Then
            OZANZ.PerformAction(UltraGridAction.BelowRow)
            e.Handled = True
            'ENTER
        ElseIf e.KeyValue = 13 Then
            Try
                OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
                Call KAS113_LSHIFT_REF(OZAktuell, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                                   G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                If G_POS = "" Then
                    If OZANZ.ActiveRow.Expanded = True Then
                    Else
                        OZANZ.PerformAction(UltraGridAction.ExpandRow)
                    End If
                End If
            Catch ex As Exception
                If OZANZ.ActiveRow Is Nothing OrElse OZANZ.ActiveRow.Expanded = True Then
                Else
                    OZANZ.PerformAction(UltraGridAction.ExpandRow)
                End If
            End Try
            L_ANZ_OZ(OZAktuell)
            H_POS.Focus()
            'Pos1
        ElseIf e.KeyValue = 36 Then
            tsb_EXPAND.PerformClick()
            OZANZ.PerformAction(UltraGridAction.FirstCellInRow)
            e.Handled = True
            'Ende
        ElseIf e.KeyValue = 35 Then
            OZANZ.PerformAction(UltraGridAction.LastCellInRow)
            e.Handled = True

        ElseIf e.KeyValue = 116 Then
            OZANZ.Focus()
            F5.PerformClick()
        ElseIf e.KeyValue = 117 Then
            OZANZ.Focus()
            F6.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Horizontal scrolling sets the same flag as vertical scrolling, so code that reads
    ''' AfterRowRegionScroll cannot tell the two apart.
    ''' </summary>
    Private Sub OZANZ_AfterColRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.ColScrollRegionEventArgs) Handles OZANZ.AfterColRegionScroll
        AfterRowRegionScroll = True
    End Sub

    Private Sub OZANZ_AfterRowRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) _
        Handles OZANZ.AfterRowRegionScroll
        AfterRowRegionScroll = True
        ' For a user name containing "demo" in any letter case, each vertical scroll blocks the UI
        ' thread for 200 ms.
        If AppVar.BENUTZER.ToLower.IndexOf("demo") >= 0 Then
            Threading.Thread.Sleep(200)
        End If
    End Sub
End Class
