' Turns the reference project's rows in dtKABPOS into a nested tree for the OZANZ grid, and lets
' the user move through that tree with keys and the mouse. Both builder methods split each row's
' OZ through KAS113 into level parts and place the row in one table per level of a new DataSet.
' They then link those tables with DataRelations on their shared level keys, so the grid shows
' them as expandable bands. L_RL_TREE4 handles four heading levels above positions and L_RL_TREE5
' handles five; TREE5 also adds quantity and price to position labels. When a step throws, both
' fall back to L_RL_LIST, and TREE4 first shows a message through ASK.
Imports Aloaha_ZUGFeRD
Imports CYLARIA.ENTW
Imports BAR.BAR_Subs
Imports BAR.BAR_Global
Imports Infragistics.Win
Imports Infragistics.Win.UltraMaskedEdit
Imports GL
Imports iBSWindowsControls2.iBSWindowsControls2Module
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds the four-level tree. Rows go into st4..st1 and pos in input order, and a Status value
    ''' remembers which heading level came last so that missing intermediate levels can be padded.
    ''' The relations are added only after every row exists. Any exception, including one from a
    ''' relation whose keys do not match, shows a message and switches to L_RL_LIST.
    ''' </summary>
    Private Sub L_RL_TREE4()

        Try

            ' Kalkulationstabelle anlegen
            Dim dsPOS As New DataSet

            ' 1. Tabelle st4 hinzufügen
            Dim tb4 As New DataTable
            ' Top level table, keyed by S4 alone. TX holds the display label and OZ holds the
            ' unsplit OZ string of the source row.
            tb4.TableName = "st4"
            tb4.Columns.Add("S4", GetType(String))
            tb4.Columns.Add("TX", GetType(String))
            tb4.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(tb4)

            ' 2. Tabelle st3 hinzufügen
            Dim tb3 As New DataTable
            tb3.TableName = "st3"
            ' Each deeper table repeats every ancestor key column, so a child row is matched to
            ' its parent by the full key path and not only by its own part.
            tb3.Columns.Add("S4", GetType(String))
            tb3.Columns.Add("S3", GetType(String))
            tb3.Columns.Add("TX", GetType(String))
            tb3.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(tb3)

            ' 3. Tabelle st2 hinzufügen
            Dim tb2 As New DataTable
            tb2.TableName = "st2"
            tb2.Columns.Add("S4", GetType(String))
            tb2.Columns.Add("S3", GetType(String))
            tb2.Columns.Add("S2", GetType(String))
            tb2.Columns.Add("TX", GetType(String))
            tb2.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(tb2)

            ' 4. Tabelle st1 hinzufügen
            Dim tb1 As New DataTable
            tb1.TableName = "st1"
            tb1.Columns.Add("S4", GetType(String))
            tb1.Columns.Add("S3", GetType(String))
            tb1.Columns.Add("S2", GetType(String))
            tb1.Columns.Add("S1", GetType(String))
            tb1.Columns.Add("TX", GetType(String))
            tb1.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(tb1)

            ' 5. Tabelle POS hinzufügen
            Dim tPOS As New DataTable
            ' Positions carry S0 as their own key, but S0 is not part of any relation. They join
            ' st1 on S4..S1 only.
            tPOS.TableName = "pos"
            tPOS.Columns.Add("S4", GetType(String))
            tPOS.Columns.Add("S3", GetType(String))
            tPOS.Columns.Add("S2", GetType(String))
            tPOS.Columns.Add("S1", GetType(String))
            tPOS.Columns.Add("S0", GetType(String))
            tPOS.Columns.Add("TX", GetType(String))
            tPOS.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(tPOS)

            ' Status counts the heading levels still expected below the last heading read: 3 after
            ' a level-4 heading, 2 after level 3, 1 after level 2, and 0 after level 1 or a
            ' position. It starts at 0 and carries over from one loop pass to the next.
            Dim Status As Integer
            ' ModTeiler is zero on the passes where the progress bar should advance. The divisor
            ' grows with the row count, so larger inputs step less often.
            Dim ModTeiler As Integer

            ' One pass per source row, in table order. The padding logic relies on headings coming
            ' before their positions in that order.
            For I As Integer = 0 To dtKABPOS.Rows.Count - 1

                ' Progressbar weitersetzen
                If dtKABPOS.Rows.Count < 50 Then
                    ModTeiler = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    ModTeiler = I Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    ModTeiler = I Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    ModTeiler = I Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    ModTeiler = I Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    ModTeiler = I Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    ModTeiler = I Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    ModTeiler = I Mod 500
                Else
                    ModTeiler = I Mod 1000
                End If
                ' The I > 0 test keeps the first row from stepping, since 0 Mod n is 0 for every
                ' divisor. Me.Refresh repaints the form so the status text shows during the long
                ' loop.
                If ModTeiler = 0 And I > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & CStr(I) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim TEIL_OZ As String
                Dim TEIL_TX As String

                ' TEIL_OZ is stored unchanged in the OZ column of whatever row this source row
                ' becomes.
                TEIL_OZ = iBSStr(dtKABPOS.Rows(I).Item("OZ"))
                TEIL_TX = iBSStr(dtKABPOS.Rows(I).Item("TEXT"))

                ' The branches below read REF_POS, REF_IND, REF_ST1..REF_ST4 and REF_DROZ right
                ' after this call, so they rely on it setting them for TEIL_OZ. These class-level
                ' REF_ fields are not reset in this method.
                KAS113.KAS113_LSHIFT_REF(TEIL_OZ,
                 REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND,
                 REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                Dim TEXT As String
                ' Label shown in the tree: the REF_DROZ form of the OZ, a space, then the row's
                ' text.
                TEXT = REF_DROZ & " " & TEIL_TX

                ' hier wird die Tabelle aufgebaut für den Baum
                If REF_POS <> "" Then ' Position
                    ' A position right after a level-4 heading has no parent rows yet in st3, st2
                    ' or st1. These placeholder rows supply them from the position's own key
                    ' parts, with the dotted key path as label and Fehlstufe in the OZ column. For
                    ' example, S4 01 and S3 02 give the st3 label 01.02.
                    If Status = 3 Then ' Vorherige Stufe fehlt
                        tb3.Rows.Add(REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                        tb2.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        tb1.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If
                    ' After a level-3 heading only the st2 and st1 parents are missing, so only
                    ' those two are padded.
                    If Status = 2 Then ' Vorherige Liste 2 fehlt
                        tb2.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        tb1.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If
                    ' After a level-2 heading only the st1 parent is padded.
                    If Status = 1 Then ' Vorherige Liste 1 fehlt
                        tb1.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If
                    ' An index part is appended to the position key with an underscore. For
                    ' example, position 0010 with index A gives S0 = 0010_A, so indexed variants
                    ' of one position differ in S0.
                    If REF_IND = vbNullString Then
                        tPOS.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, TEXT, TEIL_OZ)
                    Else
                        tPOS.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, TEXT, TEIL_OZ)
                    End If
                    ' A position resets Status to 0, so the next position under the same headings
                    ' adds no placeholders.
                    Status = 0
                ElseIf REF_ST1 <> "" Then ' Liste 1
                    ' A level-1 heading directly after a level-3 heading has no st2 parent, so one
                    ' is padded here.
                    If Status = 2 Then ' Vorherige Liste 2 fehlt
                        tb2.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                    End If
                    tb1.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, TEXT, TEIL_OZ)
                    Status = 0
                ElseIf REF_ST2 <> "" Then ' Liste 2
                    ' A level-2 heading directly after a level-4 heading gets a placeholder st3
                    ' parent.
                    If Status = 3 Then ' Vorherige Liste 3 fehlt
                        tb3.Rows.Add(REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                    End If
                    tb2.Rows.Add(REF_ST4, REF_ST3, REF_ST2, TEXT, TEIL_OZ)
                    Status = 1
                ElseIf REF_ST3 <> "" Then ' Liste 3
                    tb3.Rows.Add(REF_ST4, REF_ST3, TEXT, TEIL_OZ)
                    Status = 2
                ElseIf REF_ST4 <> "" Then ' Liste 4
                    tb4.Rows.Add(REF_ST4, TEXT, TEIL_OZ)
                    Status = 3
                End If
            Next

            ' Relations are added only after all rows are in place. A DataRelation built this way
            ' creates constraints when added, so parent keys must be unique and every child key
            ' must find a parent; otherwise Relations.Add throws and the catch block takes over.
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Me.Refresh()

            'Beziehung Liste 4.Liste3 anlegen
            Dim ParentColumn4() As DataColumn = New DataColumn() {dsPOS.Tables("st4").Columns("S4")}
            Dim ChildColumn3() As DataColumn = New DataColumn() {dsPOS.Tables("st3").Columns("S4")}
            Dim rel43 As DataRelation = New DataRelation("S4_S3", ParentColumn4, ChildColumn3)
            dsPOS.Relations.Add(rel43)

            'Beziehung Liste 3.Liste2 anlegen
            Dim ParentColumn3() As DataColumn = New DataColumn() _
            {dsPOS.Tables("st3").Columns("S4"), dsPOS.Tables("st3").Columns("S3")}
            Dim ChildColumn2() As DataColumn = New DataColumn() _
            {dsPOS.Tables("st2").Columns("S4"), dsPOS.Tables("st2").Columns("S3")}
            ' Each lower relation uses the full ancestor path as a composite key, so equal part
            ' numbers under different parents stay apart. For example, S3 = 01 under S4 = 01 and
            ' S3 = 01 under S4 = 02 are different parents.
            Dim rel32 As DataRelation = New DataRelation("S3_S2", ParentColumn3, ChildColumn2)
            dsPOS.Relations.Add(rel32)

            'Beziehung Liste 2.Liste1 anlegen
            Dim ParentColumn2() As DataColumn = New DataColumn() _
            {dsPOS.Tables("st2").Columns("S4"), dsPOS.Tables("st2").Columns("S3"), dsPOS.Tables("st2").Columns("S2")}
            Dim ChildColumn1() As DataColumn = New DataColumn() _
            {dsPOS.Tables("st1").Columns("S4"), dsPOS.Tables("st1").Columns("S3"), dsPOS.Tables("st1").Columns("S2")}
            Dim rel21 As DataRelation = New DataRelation("S2_S1", ParentColumn2, ChildColumn1)
            dsPOS.Relations.Add(rel21)

            'Beziehung Liste 1.POS anlegen
            Dim ParentColumn1() As DataColumn = New DataColumn() _
            {dsPOS.Tables("st1").Columns("S4"), dsPOS.Tables("st1").Columns("S3"), dsPOS.Tables("st1").Columns("S2"), dsPOS.Tables("st1").Columns("S1")}
            Dim ChildColumnPOS() As DataColumn = New DataColumn() _
            {dsPOS.Tables("pos").Columns("S4"), dsPOS.Tables("pos").Columns("S3"), dsPOS.Tables("pos").Columns("S2"), dsPOS.Tables("pos").Columns("S1")}
            Dim relPOS As DataRelation = New DataRelation("S1_S0", ParentColumn1, ChildColumnPOS)
            ' Once bound to the DataSet below, the grid shows the tables as nested bands through
            ' these four relations.
            dsPOS.Relations.Add(relPOS)

            ' Füllen der Tabelle
            OZANZ.DataSource = dsPOS

        Catch ex As Exception
            ' ASKText is cleared before the keyed items are set, so no item from an earlier dialog
            ' carries over. T0 holds the message and B0 the OK label; the other text and button
            ' slots are set empty.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die OZ Struktur des Referenzprojektes ist fehlerhaft! Es wird eine Liste erzeugt!")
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

            ' DollarStatus is zeroed before ASK shows the dialog. After ASK returns, L_RL_LIST is
            ' called in place of finishing the tree.
            DollarStatus = 0
            ASK()
            L_RL_LIST()
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Same scheme as L_RL_TREE4, with a fifth heading level st5 above st4 and Status values up to
    ''' 4. It also builds richer position labels and handles rows that carry only an index. Its
    ''' catch block switches to L_RL_LIST without showing a message.
    ''' </summary>
    Private Sub L_RL_TREE5()

        Try

            ' Kalkulationstabelle anlegen
            Dim dsPOS As New DataSet

            ' 1. Tabelle st5 hinzufügen
            Dim tb5 As New DataTable
            tb5.TableName = "st5"
            tb5.Columns.Add("S5", GetType(String))
            tb5.Columns.Add("TX", GetType(String))
            tb5.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(tb5)

            ' 2. Tabelle st4 hinzufügen
            Dim tb4 As New DataTable
            tb4.TableName = "st4"
            tb4.Columns.Add("S5", GetType(String))
            tb4.Columns.Add("S4", GetType(String))
            tb4.Columns.Add("TX", GetType(String))
            tb4.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(tb4)

            ' 3. Tabelle st3 hinzufügen
            Dim tb3 As New DataTable
            tb3.TableName = "st3"
            tb3.Columns.Add("S5", GetType(String))
            tb3.Columns.Add("S4", GetType(String))
            tb3.Columns.Add("S3", GetType(String))
            tb3.Columns.Add("TX", GetType(String))
            tb3.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(tb3)

            ' 4. Tabelle st2 hinzufügen
            Dim tb2 As New DataTable
            tb2.TableName = "st2"
            tb2.Columns.Add("S5", GetType(String))
            tb2.Columns.Add("S4", GetType(String))
            tb2.Columns.Add("S3", GetType(String))
            tb2.Columns.Add("S2", GetType(String))
            tb2.Columns.Add("TX", GetType(String))
            tb2.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(tb2)

            ' 5. Tabelle st1 hinzufügen
            Dim tb1 As New DataTable
            tb1.TableName = "st1"
            tb1.Columns.Add("S5", GetType(String))
            tb1.Columns.Add("S4", GetType(String))
            tb1.Columns.Add("S3", GetType(String))
            tb1.Columns.Add("S2", GetType(String))
            tb1.Columns.Add("S1", GetType(String))
            tb1.Columns.Add("TX", GetType(String))
            tb1.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(tb1)

            ' 6. Tabelle POS hinzufügen
            Dim tPOS As New DataTable
            tPOS.TableName = "pos"
            tPOS.Columns.Add("S5", GetType(String))
            tPOS.Columns.Add("S4", GetType(String))
            tPOS.Columns.Add("S3", GetType(String))
            tPOS.Columns.Add("S2", GetType(String))
            tPOS.Columns.Add("S1", GetType(String))
            tPOS.Columns.Add("S0", GetType(String))
            tPOS.Columns.Add("TX", GetType(String))
            tPOS.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(tPOS)

            Dim Status As Integer
            Dim ModTeiler As Integer

            For I As Integer = 0 To dtKABPOS.Rows.Count - 1

                ' Progressbar weitersetzen
                If dtKABPOS.Rows.Count < 50 Then
                    ModTeiler = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    ModTeiler = I Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    ModTeiler = I Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    ModTeiler = I Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    ModTeiler = I Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    ModTeiler = I Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    ModTeiler = I Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    ModTeiler = I Mod 500
                Else
                    ModTeiler = I Mod 1000
                End If
                If ModTeiler = 0 And I > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & CStr(I) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim TEIL_OZ As String
                Dim TEIL_TX As String

                TEIL_OZ = iBSStr(dtKABPOS.Rows(I).Item("OZ"))
                ' Unlike TREE4, the text is trimmed and line breaks become spaces, so multi-line
                ' text stays on one line in the label.
                TEIL_TX = iBSStr(dtKABPOS.Rows(I).Item("TEXT")).Trim.Replace(vbNewLine, " ")

                ' This variant calls KAS113_LSHIFT rather than KAS113_LSHIFT_REF. The code below
                ' again reads the REF_ fields straight after the call.
                KAS113.KAS113_LSHIFT(TEIL_OZ,
                 REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND,
                 REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                Dim TEXT As String
                Dim REF_Menge As String
                Dim REF_EPZiel As String

                ' Headings keep the plain OZ-plus-text label. Positions get a label whose parts
                ' are separated by middle dots.
                If REF_POS = "" Then
                    TEXT = REF_DROZ & " " & TEIL_TX
                Else
                    TEXT = Nothing
                    ' REF_EPZiel holds the quantity part here. A LV_MENGE of zero drops it;
                    ' otherwise it shows three decimals and the trimmed DIM unit. For example,
                    ' 1234.5 with DIM m2 gives [1,234.500 m2] under an English culture, since
                    ' ToString uses the current culture's separators.
                    If iBSDec(dtKABPOS.Rows(I).Item("LV_MENGE")) = 0 Then
                        REF_EPZiel = ""
                    Else
                        REF_EPZiel = "[" & iBSDec(dtKABPOS.Rows(I).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(I).Item("DIM")).Trim & "]"
                    End If
                    ' REF_Menge holds the price part: EP_ZIEL when non-zero, else EP_KAL, else
                    ' nothing. It is formatted with two decimals and a euro sign, so EP_ZIEL 0 and
                    ' EP_KAL 12.3 give [12.30 €].
                    If iBSDec(dtKABPOS.Rows(I).Item("EP_ZIEL")) <> 0 Then
                        REF_Menge = "[" & iBSDec(dtKABPOS.Rows(I).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    ElseIf iBSDec(dtKABPOS.Rows(I).Item("EP_KAL")) <> 0 Then
                        REF_Menge = "[" & iBSDec(dtKABPOS.Rows(I).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"
                    Else
                        REF_Menge = ""
                    End If
                    ' Part order is OZ, quantity, price, text, joined by ' · '. With both parts
                    ' present the label reads <DROZ> · [1,234.500 m2] · [12.30 €] · <text>; with
                    ' neither it reads <DROZ> · <text>.
                    If REF_Menge <> "" And REF_EPZiel <> "" Then
                        TEXT = REF_DROZ & " · " & REF_EPZiel & " · " & REF_Menge & " · " & TEIL_TX
                    ElseIf REF_Menge <> "" Then
                        TEXT = REF_DROZ & " · " & REF_Menge & " · " & TEIL_TX
                    ElseIf REF_EPZiel <> "" Then
                        TEXT = REF_DROZ & " · " & REF_EPZiel & " · " & TEIL_TX
                    Else
                        TEXT = REF_DROZ & " · " & TEIL_TX
                    End If
                End If

                ' hier wird die Tabelle aufgebaut für den Baum
                If REF_POS <> "" Then ' Position
                    ' Status 4 means the last heading was a level-5 heading, so placeholder
                    ' parents are added in st4 through st1 before the position. Their dotted
                    ' labels start at S4.
                    If Status = 4 Then ' Vorherige Stufe fehlt
                        tb4.Rows.Add(REF_ST5, REF_ST4, REF_ST5 & "." & REF_ST4, "Fehlstufe")
                        tb3.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                        tb2.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        tb1.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If
                    ' From Status 3 down, the padding matches L_RL_TREE4, except that every row
                    ' also carries S5 as its first key.
                    If Status = 3 Then ' Vorherige Stufe fehlt
                        tb3.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                        tb2.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        tb1.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If
                    If Status = 2 Then ' Vorherige Liste 2 fehlt
                        tb2.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        tb1.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If
                    If Status = 1 Then ' Vorherige Liste 1 fehlt
                        tb1.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If
                    If REF_IND = vbNullString Then
                        tPOS.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, TEXT, TEIL_OZ)
                    Else
                        tPOS.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, TEXT, TEIL_OZ)
                    End If
                    Status = 0
                ElseIf REF_ST1 <> "" Then ' Liste 1
                    ' A level-1 heading directly after a level-3 heading gets a placeholder st2
                    ' parent, as in TREE4.
                    If Status = 2 Then ' Vorherige Liste 2 fehlt
                        tb2.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                    End If
                    tb1.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, TEXT, TEIL_OZ)
                    Status = 0
                ElseIf REF_ST2 <> "" Then ' Liste 2
                    If Status = 3 Then ' Vorherige Liste 3 fehlt
                        tb3.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                    End If
                    tb2.Rows.Add(REF_ST5, REF_ST4, REF_ST3, REF_ST2, TEXT, TEIL_OZ)
                    Status = 1
                ElseIf REF_ST3 <> "" Then ' Liste 3
                    tb3.Rows.Add(REF_ST5, REF_ST4, REF_ST3, TEXT, TEIL_OZ)
                    Status = 2
                ElseIf REF_ST4 <> "" Then ' Liste 4
                    tb4.Rows.Add(REF_ST5, REF_ST4, TEXT, TEIL_OZ)
                    Status = 3
                ElseIf REF_ST5 <> "" Then ' Liste 5
                    tb5.Rows.Add(REF_ST5, TEXT, TEIL_OZ)
                    Status = 4
                ElseIf REF_POS = "" And REF_IND <> "" Then
                    tb5.Rows.Add(REF_IND, REF_IND & " " & TEXT, TEIL_OZ)
                End If
            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Me.Refresh()

            'Beziehung Liste 5.Liste4 anlegen
            Dim ParentColumn5() As DataColumn = New DataColumn() {dsPOS.Tables("st5").Columns("S5")}
            Dim ChildColumn4() As DataColumn = New DataColumn() {dsPOS.Tables("st4").Columns("S5")}
            Dim rel54 As DataRelation = New DataRelation("S5_S4", ParentColumn5, ChildColumn4)
            dsPOS.Relations.Add(rel54)

            'Beziehung Liste 4.Liste3 anlegen
            Dim ParentColumn4() As DataColumn = New DataColumn() _
            {dsPOS.Tables("st4").Columns("S5"), dsPOS.Tables("st4").Columns("S4")}
            Dim ChildColumn3() As DataColumn = New DataColumn() _
            {dsPOS.Tables("st3").Columns("S5"), dsPOS.Tables("st3").Columns("S4")}
            Dim rel43 As DataRelation = New DataRelation("S4_S3", ParentColumn4, ChildColumn3)
            dsPOS.Relations.Add(rel43)

            'Beziehung Liste 3.Liste2 anlegen
            Dim ParentColumn3() As DataColumn = New DataColumn() _
            {dsPOS.Tables("st3").Columns("S5"), dsPOS.Tables("st3").Columns("S4"), dsPOS.Tables("st3").Columns("S3")}
            Dim ChildColumn2() As DataColumn = New DataColumn() _
            {dsPOS.Tables("st2").Columns("S5"), dsPOS.Tables("st2").Columns("S4"), dsPOS.Tables("st2").Columns("S3")}
            Dim rel32 As DataRelation = New DataRelation("S3_S2", ParentColumn3, ChildColumn2)
            dsPOS.Relations.Add(rel32)

            'Beziehung Liste 2.Liste1 anlegen
            Dim ParentColumn2() As DataColumn = New DataColumn() _
            {dsPOS.Tables("st2").Columns("S5"), dsPOS.Tables("st2").Columns("S4"), dsPOS.Tables("st2").Columns("S3"), dsPOS.Tables("st2").Columns("S2")}
            Dim ChildColumn1() As DataColumn = New DataColumn() _
            {dsPOS.Tables("st1").Columns("S5"), dsPOS.Tables("st1").Columns("S4"), dsPOS.Tables("st1").Columns("S3"), dsPOS.Tables("st1").Columns("S2")}
            Dim rel21 As DataRelation = New DataRelation("S2_S1", ParentColumn2, ChildColumn1)
            dsPOS.Relations.Add(rel21)

            'Beziehung Liste 1.POS anlegen
            Dim ParentColumn1() As DataColumn = New DataColumn() _
            {dsPOS.Tables("st1").Columns("S5"), dsPOS.Tables("st1").Columns("S4"), dsPOS.Tables("st1").Columns("S3"), dsPOS.Tables("st1").Columns("S2"), dsPOS.Tables("st1").Columns("S1")}
            Dim ChildColumnPOS() As DataColumn = New DataColumn() _
            {dsPOS.Tables("pos").Columns("S5"), dsPOS.Tables("pos").Columns("S4"), dsPOS.Tables("pos").Columns("S3"), dsPOS.Tables("pos").Columns("S2"), dsPOS.Tables("pos").Columns("S1")}
            Dim relPOS As DataRelation = New DataRelation("S1_S0", ParentColumn1, ChildColumnPOS)
            dsPOS.Relations.Add(relPOS)

            ' Füllen der Tabelle
            OZANZ.DataSource = dsPOS

        Catch ex As Exception
            ' Any failure while building or relating the tables goes straight to the flat list,
            ' with no message shown.
            L_RL_LIST()
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Maps arrow and page keys to UltraGrid actions, so navigation moves between rows and opens or
    ''' closes bands. Setting e.Handled stops the grid's own handling of those keys. The two False
    ''' arguments pass the Shift and Ctrl state as released, so the selection is not extended.
    ''' </summary>
    Private Sub OZANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles OZANZ.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                OZANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                e.Handled = True

            Case Keys.Down
                OZANZ.PerformAction(UltraGridAction.BelowRow, False, False)
                e.Handled = True

            ' Right expands and Left collapses the active row's child band; for example, expanding
            ' a level-4 heading shows its level-3 children.
            Case Keys.Right
                OZANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                e.Handled = True

            Case Keys.Left
                OZANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                e.Handled = True

            Case Keys.PageDown
                OZANZ.PerformAction(UltraGridAction.PageDownRow, False, False)
                e.Handled = True

            Case Keys.PageUp
                OZANZ.PerformAction(UltraGridAction.PageUpRow, False, False)
                e.Handled = True

            ' Enter, End and Home are listed with no action, so e.Handled stays False and the grid
            ' processes them as usual.
            Case Keys.Enter

            Case Keys.End

            Case Keys.Home

        End Select

    End Sub

    ''' <summary>
    ''' A double-click expands the active row unless ScrollenAktiv is set. When it is set, the
    ''' double-click only clears the flag, so the next double-click expands again.
    ''' </summary>
    Private Sub OZANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles OZANZ.MouseDoubleClick

        If ScrollenAktiv Then
            ScrollenAktiv = False
        Else
            OZANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
        End If

    End Sub

End Class
