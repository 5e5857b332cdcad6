' Turns the flat position rows of dtKABPOS into a nested DataSet for the OZANZ grid. It uses one
' table per level and one for positions, linked by DataRelations on composite level keys.
' L_OZ_TREE3 handles three levels above the positions and L_OZ_TREE4 handles four; both split each
' OZ with KAS113.KAS113_LSHIFT, read the resulting G_ fields, and file the row in the table of its
' deepest filled part, inserting "Fehlstufe" placeholder rows where a level was skipped. Both also
' set LEPO, advance UPB, and fall back to ASK() and L_OZ_LIST when any step throws. The remaining
' handlers drive navigation in the finished grid and call L_ANZ_OZ when a row is activated,
' clicked or confirmed with Enter.
Option Explicit On
Option Strict On

Partial Friend Class KABUP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds the three-level tree: st3 is the top, st2 and st1 hold the levels below it, and pos
    ''' holds the positions. OZANZ.DataSource is assigned only after all rows and all three
    ''' relations are in place, so a failure anywhere shows the list instead of a partly built tree.
    ''' </summary>
    Private Sub L_OZ_TREE3()
        Try
            ' Each table repeats the keys of every level above it (st1 has S3, S2 and S1), so a
            ' child row finds its parent by the combined key; TX holds the display text while OZ
            ' keeps the raw number.
            Dim DS_APP As New DataSet

            Dim D_ST3 As New DataTable                 'Tabelle erzeugen
            D_ST3.TableName = "st3"
            'Spalten erzeugen
            D_ST3.Columns.Add("S3", GetType(String))
            D_ST3.Columns.Add("TX", GetType(String))
            D_ST3.Columns.Add("OZ", GetType(String))
            DS_APP.Tables.Add(D_ST3)    'Tabelle hinzufügen

            Dim D_ST2 As New DataTable                 'Tabelle erzeugen
            D_ST2.TableName = "st2"
            'Spalten erzeugen
            D_ST2.Columns.Add("S3", GetType(String))
            D_ST2.Columns.Add("S2", GetType(String))
            D_ST2.Columns.Add("TX", GetType(String))
            D_ST2.Columns.Add("OZ", GetType(String))
            DS_APP.Tables.Add(D_ST2)    'Tabelle hinzufügen

            Dim D_ST1 As New DataTable                 'Tabelle erzeugen
            D_ST1.TableName = "st1"
            'Spalten erzeugen
            D_ST1.Columns.Add("S3", GetType(String))
            D_ST1.Columns.Add("S2", GetType(String))
            D_ST1.Columns.Add("S1", GetType(String))
            D_ST1.Columns.Add("TX", GetType(String))
            D_ST1.Columns.Add("OZ", GetType(String))
            DS_APP.Tables.Add(D_ST1)    'Tabelle hinzufügen

            Dim D_POS As New DataTable                 'Tabelle erzeugen
            D_POS.TableName = "pos"
            'Spalten erzeugen
            D_POS.Columns.Add("S3", GetType(String))
            D_POS.Columns.Add("S2", GetType(String))
            D_POS.Columns.Add("S1", GetType(String))
            D_POS.Columns.Add("S0", GetType(String))
            D_POS.Columns.Add("TX", GetType(String))
            D_POS.Columns.Add("OZ", GetType(String))
            DS_APP.Tables.Add(D_POS)    'Tabelle hinzufügen

            ' Remembers what the previous row opened: 2 after an st3 row, 1 after an st2 row, 0
            ' after an st1 or pos row; a following deeper row uses it to detect which levels it
            ' skipped.
            Dim ST_ALT As Integer = 0
            ' Cleared before the loop so that it ends as the OZ of the last row whose KZ_STUFE is
            ' false, or stays empty when there is no such row or dtKABPOS is empty.
            LEPO = ""
            For ZEILE As Integer = 0 To dtKABPOS.Rows.Count - 1

                Dim PROZENT_PRUEF As Integer
                ' The progress interval grows with the row count so the bar and status text are
                ' refreshed a bounded number of times; e.g. 250 rows use Mod 50 and step at rows
                ' 50, 100, 150 and 200, while 6000 rows use Mod 1000 and step five times.
                If dtKABPOS.Rows.Count < 100 Then
                    PROZENT_PRUEF = ZEILE Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    PROZENT_PRUEF = ZEILE Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    PROZENT_PRUEF = ZEILE Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    PROZENT_PRUEF = ZEILE Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    PROZENT_PRUEF = ZEILE Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    PROZENT_PRUEF = ZEILE Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    PROZENT_PRUEF = ZEILE Mod 500
                Else
                    PROZENT_PRUEF = ZEILE Mod 1000
                End If

                ' Row 0 is excluded because 0 Mod n is always 0 and would step the bar before any
                ' row is processed.
                If PROZENT_PRUEF = 0 And ZEILE > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & ZEILE & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim OZ As String = GL.GLModule.iBSStr(dtKABPOS.Rows(ZEILE).Item("OZ"))
                Dim TXT As String = GL.GLModule.iBSStr(dtKABPOS.Rows(ZEILE).Item("TEXT"))

                ' The code reads G_ST3, G_ST2, G_ST1, G_POS, G_IND and G_DROZ right after this
                ' call as the parts of the current OZ, so the call has to come before the branches
                ' below.
                KAS113.KAS113_LSHIFT(OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' The display text is the formatted OZ from G_DROZ, a space and the row's TEXT; it
                ' goes into TX while the raw OZ goes into the OZ column.
                Dim OZTX As String = G_DROZ & " " & TXT

                ' The deepest filled part decides the table: a position goes to pos, otherwise the
                ' row goes to st1, st2 or st3. A row with all parts empty is added nowhere, leaves
                ' ST_ALT unchanged and still updates LEPO.
                If G_POS <> "" Then
                    ' After an st3 row, a position has skipped both st2 and st1, so placeholders
                    ' are created for both to give the relation chain a parent at each level.
                    If ST_ALT = 2 Then
                        ' Placeholder rows put the dotted key path into TX and the text Fehlstufe
                        ' into OZ; e.g. st3 part 1 and st2 part 2 give TX 1.2.
                        D_ST2.Rows.Add(New [Object]() {G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe"})
                        D_ST1.Rows.Add(New [Object]() {G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe"})
                    End If
                    If ST_ALT = 1 Then
                        D_ST1.Rows.Add(New [Object]() {G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe"})
                    End If
                    ' In VB, comparing a String with Nothing by = is also true for an empty
                    ' string, so S0 gets an underscore and the index only when G_IND has text;
                    ' e.g. position 5 with index A becomes 5_A.
                    If G_IND = Nothing Then
                        D_POS.Rows.Add(New [Object]() {G_ST3, G_ST2, G_ST1, G_POS, OZTX, OZ})
                    Else
                        D_POS.Rows.Add(New [Object]() {G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, OZTX, OZ})
                    End If
                    ' Reset after each position, so only the first position after a level row
                    ' inserts placeholders; later positions under the same st1 find their parent
                    ' already there.
                    ST_ALT = 0
                ElseIf G_ST1 <> "" Then
                    If ST_ALT = 2 Then
                        D_ST2.Rows.Add(New [Object]() {G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe"})
                    End If
                    D_ST1.Rows.Add(New [Object]() {G_ST3, G_ST2, G_ST1, OZTX, OZ})
                    ST_ALT = 0
                ElseIf G_ST2 <> "" Then
                    D_ST2.Rows.Add(New [Object]() {G_ST3, G_ST2, OZTX, OZ})
                    ST_ALT = 1
                ElseIf G_ST3 <> "" Then
                    D_ST3.Rows.Add(New [Object]() {G_ST3, OZTX, OZ})
                    ST_ALT = 2
                End If

                ' Rows whose KZ_STUFE converts to False overwrite LEPO, whichever table the row
                ' went into, so after the loop it holds the raw OZ of the last of them.
                If GL.GLModule.iBSBool(dtKABPOS.Rows(ZEILE).Item("KZ_STUFE")) = False Then
                    LEPO = GL.GLModule.iBSStr(dtKABPOS.Rows(ZEILE).Item("OZ"))
                End If

            Next


            'beziehungen erzeugen
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            ' Repaints so the new status text shows while the relations are built.
            Me.Refresh()

            'Relation erzeugen st3/st2
            '--------------------------
            Dim T1 As System.Data.DataColumn() = {DS_APP.Tables("st3").Columns("S3")}
            Dim T2 As System.Data.DataColumn() = {DS_APP.Tables("st2").Columns("S3")}
            ' This constructor creates constraints by default, so Relations.Add needs unique
            ' parent keys and a parent for every non-null child key; a duplicate level or a gap
            ' that no placeholder covered throws here and ends in the Catch branch.
            Dim R_ST3_ST2 As New DataRelation("S3_S2", T1, T2)
            DS_APP.Relations.Add(R_ST3_ST2)

            'Relation erzeugen st2/st1
            '--------------------------
            Dim T3 As System.Data.DataColumn() = {DS_APP.Tables("st2").Columns("S3"), DS_APP.Tables("st2").Columns("S2")}
            Dim T4 As System.Data.DataColumn() = {DS_APP.Tables("st1").Columns("S3"), DS_APP.Tables("st1").Columns("S2")}
            Dim R_ST2_ST1 As New DataRelation("S2_S1", T3, T4)
            DS_APP.Relations.Add(R_ST2_ST1)

            'Relation erzeugen st1/pos
            '--------------------------
            Dim T5 As System.Data.DataColumn() = {DS_APP.Tables("st1").Columns("S3"), DS_APP.Tables("st1").Columns("S2"), DS_APP.Tables("st1").Columns("S1")}
            Dim T6 As System.Data.DataColumn() = {DS_APP.Tables("pos").Columns("S3"), DS_APP.Tables("pos").Columns("S2"), DS_APP.Tables("pos").Columns("S1")}
            Dim R_ST1_POS As New DataRelation("S1_S0", T5, T6)
            DS_APP.Relations.Add(R_ST1_POS)

            'DataSource zuweisen 
            '--------------------
            OZANZ.DataSource = DS_APP

        Catch ex As Exception
            ' Any exception while building, including a failing relation, lands here; the DataSet
            ' is dropped, ASKText is filled with one message and a single OK button, and the
            ' positions are then shown as a flat list by L_OZ_LIST.
            ASKText = ""
            GL.UFModule.PutItemID(ASKText, "T0", "Die OZ Struktur des Projektes ist fehlerhaft! Es wird eine Liste erzeugt!")
            GL.UFModule.PutItemID(ASKText, "T1", "")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")

            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")

            GL.UFModule.PutItemID(ASKText, "BI", "W")

            DollarStatus = 0
            ASK()
            'Positionen zuweisen 
            '--------------------
            L_OZ_LIST()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same procedure as L_OZ_TREE3 with one more level: st4 is the top, every lower table also
    ''' carries S4, and ST_ALT can reach 3, so up to three placeholder levels may be inserted before
    ''' a position.
    ''' </summary>
    Private Sub L_OZ_TREE4()

        Try
            Dim DS_APP As New DataSet

            Dim D_ST4 As New DataTable                 'Tabelle erzeugen
            D_ST4.TableName = "st4"
            'Spalten erzeugen
            D_ST4.Columns.Add("S4", GetType(String))
            D_ST4.Columns.Add("TX", GetType(String))
            D_ST4.Columns.Add("OZ", GetType(String))
            DS_APP.Tables.Add(D_ST4)    'Tabelle hinzufügen

            Dim D_ST3 As New DataTable                 'Tabelle erzeugen
            D_ST3.TableName = "st3"
            'Spalten erzeugen
            D_ST3.Columns.Add("S4", GetType(String))
            D_ST3.Columns.Add("S3", GetType(String))
            D_ST3.Columns.Add("TX", GetType(String))
            D_ST3.Columns.Add("OZ", GetType(String))
            DS_APP.Tables.Add(D_ST3)    'Tabelle hinzufügen

            Dim D_ST2 As New DataTable                 'Tabelle erzeugen
            D_ST2.TableName = "st2"
            'Spalten erzeugen
            D_ST2.Columns.Add("S4", GetType(String))
            D_ST2.Columns.Add("S3", GetType(String))
            D_ST2.Columns.Add("S2", GetType(String))
            D_ST2.Columns.Add("TX", GetType(String))
            D_ST2.Columns.Add("OZ", GetType(String))
            DS_APP.Tables.Add(D_ST2)    'Tabelle hinzufügen

            Dim D_ST1 As New DataTable                 'Tabelle erzeugen
            D_ST1.TableName = "st1"
            'Spalten erzeugen
            D_ST1.Columns.Add("S4", GetType(String))
            D_ST1.Columns.Add("S3", GetType(String))
            D_ST1.Columns.Add("S2", GetType(String))
            D_ST1.Columns.Add("S1", GetType(String))
            D_ST1.Columns.Add("TX", GetType(String))
            D_ST1.Columns.Add("OZ", GetType(String))
            DS_APP.Tables.Add(D_ST1)    'Tabelle hinzufügen

            Dim D_POS As New DataTable                 'Tabelle erzeugen
            D_POS.TableName = "pos"
            'Spalten erzeugen
            D_POS.Columns.Add("S4", GetType(String))
            D_POS.Columns.Add("S3", GetType(String))
            D_POS.Columns.Add("S2", GetType(String))
            D_POS.Columns.Add("S1", GetType(String))
            D_POS.Columns.Add("S0", GetType(String))
            D_POS.Columns.Add("TX", GetType(String))
            D_POS.Columns.Add("OZ", GetType(String))
            DS_APP.Tables.Add(D_POS)    'Tabelle hinzufügen

            ' 0 after an st1 or pos row, 1 after st2, 2 after st3, 3 after st4.
            Dim ST_ALT As Integer = 0
            LEPO = ""
            For ZEILE As Integer = 0 To dtKABPOS.Rows.Count - 1

                Dim PROZENT_PRUEF As Integer
                If dtKABPOS.Rows.Count < 100 Then
                    PROZENT_PRUEF = ZEILE Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    PROZENT_PRUEF = ZEILE Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    PROZENT_PRUEF = ZEILE Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    PROZENT_PRUEF = ZEILE Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    PROZENT_PRUEF = ZEILE Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    PROZENT_PRUEF = ZEILE Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    PROZENT_PRUEF = ZEILE Mod 500
                Else
                    PROZENT_PRUEF = ZEILE Mod 1000
                End If

                If PROZENT_PRUEF = 0 And ZEILE > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & ZEILE & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim OZ As String = GL.GLModule.iBSStr(dtKABPOS.Rows(ZEILE).Item("OZ"))
                Dim TXT As String = GL.GLModule.iBSStr(dtKABPOS.Rows(ZEILE).Item("TEXT"))

                ' As in L_OZ_TREE3, the G_ fields read after this call, here including G_ST4,
                ' describe the current OZ.
                KAS113.KAS113_LSHIFT(OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                Dim OZTX As String = G_DROZ & " " & TXT

                If G_POS <> "" Then
                    ' After an st4 row, a position has skipped st3, st2 and st1; placeholders for
                    ' all three are added, each one key longer, e.g. with parts 1, 2, 3, 4 they
                    ' get TX 1.2, 1.2.3 and 1.2.3.4.
                    If ST_ALT = 3 Then
                        D_ST3.Rows.Add(New [Object]() {G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe"})
                        D_ST2.Rows.Add(New [Object]() {G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe"})
                        D_ST1.Rows.Add(New [Object]() {G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe"})
                    End If
                    If ST_ALT = 2 Then
                        D_ST2.Rows.Add(New [Object]() {G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe"})
                        D_ST1.Rows.Add(New [Object]() {G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe"})
                    End If
                    If ST_ALT = 1 Then
                        D_ST1.Rows.Add(New [Object]() {G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe"})
                    End If
                    If G_IND = Nothing Then
                        D_POS.Rows.Add(New [Object]() {G_ST4, G_ST3, G_ST2, G_ST1, G_POS, OZTX, OZ})
                    Else
                        D_POS.Rows.Add(New [Object]() {G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, OZTX, OZ})
                    End If
                    ST_ALT = 0
                ElseIf G_ST1 <> "" Then
                    ' An st1 row may lack st3 and st2 after an st4 row, or only st2 after an st3
                    ' row; st1 is the row being added, so it needs no placeholder of its own.
                    If ST_ALT = 3 Then
                        D_ST3.Rows.Add(New [Object]() {G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe"})
                        D_ST2.Rows.Add(New [Object]() {G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe"})
                    End If
                    If ST_ALT = 2 Then
                        D_ST2.Rows.Add(New [Object]() {G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe"})
                    End If
                    D_ST1.Rows.Add(New [Object]() {G_ST4, G_ST3, G_ST2, G_ST1, OZTX, OZ})
                    ST_ALT = 0
                ElseIf G_ST2 <> "" Then
                    ' An st2 row right after an st4 row lacks its st3 parent; after an st3 row
                    ' (ST_ALT 2) its parent exists.
                    If ST_ALT = 3 Then
                        D_ST3.Rows.Add(New [Object]() {G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe"})
                    End If
                    D_ST2.Rows.Add(New [Object]() {G_ST4, G_ST3, G_ST2, OZTX, OZ})
                    ST_ALT = 1
                ElseIf G_ST3 <> "" Then
                    D_ST3.Rows.Add(New [Object]() {G_ST4, G_ST3, OZTX, OZ})
                    ST_ALT = 2
                ElseIf G_ST4 <> "" Then
                    D_ST4.Rows.Add(New [Object]() {G_ST4, OZTX, OZ})
                    ST_ALT = 3
                End If

                If GL.GLModule.iBSBool(dtKABPOS.Rows(ZEILE).Item("KZ_STUFE")) = False Then
                    LEPO = GL.GLModule.iBSStr(dtKABPOS.Rows(ZEILE).Item("OZ"))
                End If

            Next


            'beziehungen erzeugen
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Me.Refresh()

            'Relation erzeugen st4/st3
            '--------------------------
            Dim T1 As System.Data.DataColumn() = {DS_APP.Tables("st4").Columns("S4")}
            Dim T2 As System.Data.DataColumn() = {DS_APP.Tables("st3").Columns("S4")}
            Dim R_ST4_ST3 As New DataRelation("S4_S3", T1, T2)
            DS_APP.Relations.Add(R_ST4_ST3)

            'Relation erzeugen st3/st2
            '--------------------------
            Dim T3 As System.Data.DataColumn() = {DS_APP.Tables("st3").Columns("S4"), DS_APP.Tables("st3").Columns("S3")}
            Dim T4 As System.Data.DataColumn() = {DS_APP.Tables("st2").Columns("S4"), DS_APP.Tables("st2").Columns("S3")}
            Dim R_ST3_ST2 As New DataRelation("S3_S2", T3, T4)
            DS_APP.Relations.Add(R_ST3_ST2)

            'Relation erzeugen st2/st1
            '--------------------------
            Dim T5 As System.Data.DataColumn() = {DS_APP.Tables("st2").Columns("S4"), DS_APP.Tables("st2").Columns("S3"), DS_APP.Tables("st2").Columns("S2")}
            Dim T6 As System.Data.DataColumn() = {DS_APP.Tables("st1").Columns("S4"), DS_APP.Tables("st1").Columns("S3"), DS_APP.Tables("st1").Columns("S2")}
            Dim R_ST2_ST1 As New DataRelation("S2_S1", T5, T6)
            DS_APP.Relations.Add(R_ST2_ST1)

            'Relation erzeugen st1/pos
            '--------------------------
            Dim T7 As System.Data.DataColumn() = {DS_APP.Tables("st1").Columns("S4"), DS_APP.Tables("st1").Columns("S3"), DS_APP.Tables("st1").Columns("S2"), DS_APP.Tables("st1").Columns("S1")}
            Dim T8 As System.Data.DataColumn() = {DS_APP.Tables("pos").Columns("S4"), DS_APP.Tables("pos").Columns("S3"), DS_APP.Tables("pos").Columns("S2"), DS_APP.Tables("pos").Columns("S1")}
            Dim R_ST1_POS As New DataRelation("S1_S0", T7, T8)
            DS_APP.Relations.Add(R_ST1_POS)

            'DataSource zuweisen 
            '--------------------
            OZANZ.DataSource = DS_APP

        Catch ex As Exception
            ASKText = ""
            GL.UFModule.PutItemID(ASKText, "T0", "Die OZ Struktur des Projektes ist fehlerhaft! Es wird eine Liste erzeugt!")
            GL.UFModule.PutItemID(ASKText, "T1", "")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")

            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")

            GL.UFModule.PutItemID(ASKText, "BI", "W")

            DollarStatus = 0
            ASK()
            'Positionen zuweisen 
            '--------------------
            L_OZ_LIST()
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Shows the usage hint whenever the grid gets focus; Refresh repaints so the text appears at
    ''' once.
    ''' </summary>
    Private Sub OZANZ_GotFocus(sender As Object, e As EventArgs) Handles OZANZ.GotFocus
        iBS_SetStatusText("Wählen Sie die Position. Umbenennen einer Stufe: Stufe anklicken, dann neue Stufe eingeben und mit F8 auslösen.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Maps navigation keys by key code to grid actions and sets Handled for each of them; keys not
    ''' listed get no handling here.
    ''' </summary>
    Private Sub OZANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles OZANZ.KeyDown
        Select Case e.KeyValue
            'wenn die taste "nach oben"
            Case 38 'Up

                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)
                e.Handled = True

                'wenn die taste "nach unten"
            Case 40 'Down

                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)
                e.Handled = True

                'wenn die taste "nach rechts"
            Case 39 ' right

                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
                e.Handled = True

                'wenn die taste "nach links"
            Case 37 ' left

                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                e.Handled = True

                'wenn die taste "BLÄTTERN UNTEN"
            Case 34 'Page down

                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownRow, False, False)
                e.Handled = True

                'wenn die taste "POS1"
            Case 36 'Home

                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
                e.Handled = True

                'wenn die taste "ende"
            Case 35 'end

                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowInGrid, False, False)
                e.Handled = True

                'wenn die taste "ENTER"
            Case 13 'Enter
                ' Enter shows the active row through L_ANZ_OZ and moves focus to POS_NEU; unlike
                ' the navigation keys, Handled is not set here.
                L_ANZ_OZ()
                POS_NEU.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' A click toggles the active row between expanded and collapsed and then calls L_ANZ_OZ; when
    ''' P_TREE is False, clicks in the top 22 pixels of the grid are ignored entirely.
    ''' </summary>
    Private Sub OZANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles OZANZ.MouseClick
        If P_TREE = False Then
            If e.Y < 22 Then Exit Sub
        End If

        ' Without an active row there is nothing to toggle or show.
        If OZANZ.ActiveRow Is Nothing Then Exit Sub

        If OZANZ.ActiveRow.Expanded = True Then
            OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
        Else
            OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
        End If
        L_ANZ_OZ()
    End Sub

    ''' <summary>
    ''' A double click only expands and never collapses, unlike the single-click handler, which
    ''' toggles.
    ''' </summary>
    Private Sub OZANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles OZANZ.MouseDoubleClick
        OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
    End Sub

    ''' <summary>
    ''' Row changes by keyboard or from code reach L_ANZ_OZ through this handler, so the display
    ''' follows the active row even without a click.
    ''' </summary>
    Private Sub OZANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterRowActivate
        If OZANZ.ActiveRow Is Nothing Then Exit Sub
        L_ANZ_OZ()
    End Sub

End Class
