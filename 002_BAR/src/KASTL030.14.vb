' Loads the KASTL catalogue entries for this form and shows them in XXANZ, either grouped by
' KASGEW groups or split into levels by number. L_TL_TREE is the entry point. It reads or creates
' the shared KAVOR settings row for program STAUF and user ALLE. It then either hands off to
' L_TL_GRU for the group view, or calls L_TL_EIN to fill dtKASTL_ALL and picks a level builder
' such as L_TL_TREE1. The level builders read the dtKASTL_ALL table that L_TL_EIN fills, so
' L_TL_EIN has to run before them. Views are bound as a DataSet with a parent/child relation while
' TLANZ is hidden, and problems are reported through the ASKText/ASK dialog or Fehlermeldung.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "innenliegende Deklarationen"

    '---- Datenbank --- 

    '---- Vorgaben ----

    '--- Teilleistungsgruppen ----

    '--- Teilleistungen gesamt ----

#End Region

    ''' <summary>
    ''' Settings are kept as one keyed string in the DRVOR column; GetItemID reads a value by key
    ''' and PutItemID writes one. TL_GRU = "T" selects the group view, and TL_ST1 to TL_ST5 hold the
    ''' level settings, of which L_TL_TREE1 uses the first as the length of the leading part of
    ''' NUMMER. The deepest non-zero level decides the branch: TL_ST1 = 2, TL_ST2 = 3 and the rest 0
    ''' lead to L_TL_TREE2(2, 3).
    ''' </summary>
    Public Sub L_TL_TREE()

        '--- Einlesen der Struktur -----
        Dim ODBC_cmd As New OdbcCommand

        ODBC_cmd.Parameters.Clear()

        ' Any exception not handled further down ends in Fehlermeldung, and the Finally disposes
        ' the command also on the early Exit Sub paths.
        Try
            ' Einlesen der Programmstruktur für den Benutzer
            ODBC_cmd.Connection = cnnPGMKAIBS

            '--- Kopfdaten ---- 
            ODBC_cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' The same PROGRAMM/BENUTZER pair is written into the new row further down when none
            ' exists, so the query values and the insert values must stay in step.
            ODBC_cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "STAUF"
            ODBC_cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            ODBC_cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = ODBC_cmd

            ' Fill appends to rows already in the table, so it is cleared first; otherwise rows
            ' from an earlier call would remain and Rows(0) could be an old row.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete statements from the select command
            ' above, and True makes the parameters take the column names. The insert command is
            ' what daKAVOR.Update needs when a default row is created below.
            Dim cb As New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            ' drVOR is either built from defaults or taken from the stored row, and every later
            ' setting in this method is read from it.
            Dim drVOR As String = ""

            ' On first use for this program/user pair, a default settings row is built and saved
            ' at once. With these defaults TL_ST1 is "0" and TL_GRU is "F", so this same call then
            ' shows the no-structure message and stops.
            If dtKAVOR.Rows.Count = 0 Then
                Dim drNEW As DataRow
                drNEW = dtKAVOR.NewRow

                Call PutItemID(drVOR, "TL_GRU", "F")
                Call PutItemID(drVOR, "MA_GRU", "F")
                Call PutItemID(drVOR, "GE_GRU", "F")
                Call PutItemID(drVOR, "LO_GRU", "F")

                Call PutItemID(drVOR, "TL_ST5", "0")
                Call PutItemID(drVOR, "TL_ST4", "0")
                Call PutItemID(drVOR, "TL_ST3", "0")
                Call PutItemID(drVOR, "TL_ST2", "0")
                Call PutItemID(drVOR, "TL_ST1", "0")

                Call PutItemID(drVOR, "MA_ST5", "0")
                Call PutItemID(drVOR, "MA_ST4", "0")
                Call PutItemID(drVOR, "MA_ST3", "0")
                Call PutItemID(drVOR, "MA_ST2", "0")
                Call PutItemID(drVOR, "MA_ST1", "0")

                Call PutItemID(drVOR, "GE_ST5", "0")
                Call PutItemID(drVOR, "GE_ST4", "0")
                Call PutItemID(drVOR, "GE_ST3", "0")
                Call PutItemID(drVOR, "GE_ST2", "0")
                Call PutItemID(drVOR, "GE_ST1", "0")

                Call PutItemID(drVOR, "LO_ST5", "0")
                Call PutItemID(drVOR, "LO_ST4", "0")
                Call PutItemID(drVOR, "LO_ST3", "0")
                Call PutItemID(drVOR, "LO_ST2", "0")
                Call PutItemID(drVOR, "LO_ST1", "0")

                Call PutItemID(drVOR, "X_POS", "0")
                Call PutItemID(drVOR, "Y_POS", "0")

                drNEW.Item("DRVOR") = drVOR
                drNEW.Item("PROGRAMM") = "STAUF"
                drNEW.Item("BENUTZER") = "ALLE"
                dtKAVOR.Rows.Add(drNEW)
                ' Update writes the added row to KAVOR through the generated insert command.
                daKAVOR.Update(dtKAVOR)

            Else
                ' Only the first row is used, and any further rows with the same program and user
                ' are ignored.
                drVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            End If

            ' tlst1 to tlst5 are not declared in this method, so their values persist after it
            ' returns.
            tlst5 = iBSInt(GetItemID(drVOR, "TL_ST5"))
            tlst4 = iBSInt(GetItemID(drVOR, "TL_ST4"))
            tlst3 = iBSInt(GetItemID(drVOR, "TL_ST3"))
            tlst2 = iBSInt(GetItemID(drVOR, "TL_ST2"))
            tlst1 = iBSInt(GetItemID(drVOR, "TL_ST1"))

            '------- Darstellen Struktur anzeigen --- 
            If iBSStr(GetItemID(drVOR, "TL_GRU")) = "T" Then
                ' The group view replaces the level view entirely, and nothing below runs when
                ' TL_GRU is "T".
                Call L_TL_GRU()
                Exit Sub
            End If

            ' Without a first-level setting no split is possible, so tltre is cleared and a
            ' warning is shown instead of loading data.
            If tlst1 = 0 Then
                tltre = False

                ' ASKText is rebuilt from empty for each dialog. T0 carries the message, T1 to T5
                ' further lines, B0 to B5 the button captions and BI the icon code, and
                ' DollarStatus is set to 0 before ASK is called.
                ASKText = ""

                Call PutItemID(ASKText, "T0", "Es ist keine Struktur definiert!")
                Call PutItemID(ASKText, "T1", "")                                           'Text für die erste Zeile
                Call PutItemID(ASKText, "T2", "")                                           'Text für die zweite Zeile
                Call PutItemID(ASKText, "T3", "")                                           'Text für die dritte Zeile
                Call PutItemID(ASKText, "T4", "")                                           'Text für die vierte Zeile
                Call PutItemID(ASKText, "T5", "")                                           'Text für die fünfte Zeile

                Call PutItemID(ASKText, "B0", "OK")                                         'Text für Button 0
                Call PutItemID(ASKText, "B1", "")                                           'Text für Button 1
                Call PutItemID(ASKText, "B2", "")                                           'Text für Button 2
                Call PutItemID(ASKText, "B3", "")                                           'Text für Button 3
                Call PutItemID(ASKText, "B4", "")                                           'Text für Button 4
                Call PutItemID(ASKText, "B5", "")                                           'Text für Button 5
                Call PutItemID(ASKText, "BI", "W")                                          'Icon Exclamation
                DollarStatus = 0
                Call ASK()                                  'Fehlermeldung
                Exit Sub
            End If

            ' L_TL_EIN fills dtKASTL_ALL and adds the OZ, BZ and EK columns; the builders below
            ' read that table, so this call must come first.
            Call L_TL_EIN()

            ' tltre is not set to True in this method; the builders only run if it already is
            ' True. It is cleared on the no-structure path above and when L_TL_TREE1 fails.
            If tltre = True Then
                ' Levels are checked from deepest to shallowest, so the highest non-zero setting
                ' wins. Four or five levels only get an information dialog, and the method ends
                ' with dtKASTL_ALL loaded but no tree built.
                If tlst5 > 0 Then
                    ASKText = ""

                    Call PutItemID(ASKText, "T0", "Die TL Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
                    Call PutItemID(ASKText, "T1", "")                                           'Text für die erste Zeile
                    Call PutItemID(ASKText, "T2", "")                                           'Text für die zweite Zeile
                    Call PutItemID(ASKText, "T3", "")                                           'Text für die dritte Zeile
                    Call PutItemID(ASKText, "T4", "")                                           'Text für die vierte Zeile
                    Call PutItemID(ASKText, "T5", "")                                           'Text für die fünfte Zeile

                    Call PutItemID(ASKText, "B0", "OK")                                         'Text für Button 0
                    Call PutItemID(ASKText, "B1", "")                                           'Text für Button 1
                    Call PutItemID(ASKText, "B2", "")                                           'Text für Button 2
                    Call PutItemID(ASKText, "B3", "")                                           'Text für Button 3
                    Call PutItemID(ASKText, "B4", "")                                           'Text für Button 4
                    Call PutItemID(ASKText, "B5", "")                                           'Text für Button 5
                    Call PutItemID(ASKText, "BI", "I")                                          'Icon Information
                    DollarStatus = 0
                    Call ASK()                                  'Meldung

                    '----Liste wird erzeugt -----
                    Exit Sub

                ElseIf tlst4 > 0 Then
                    ' Same dialog as for five levels, with only the text changed.
                    ASKText = ""

                    Call PutItemID(ASKText, "T0", "Die TL Struktur hat vier Stufen! Es wird eine Liste erzeugt!")
                    Call PutItemID(ASKText, "T1", "")                                           'Text für die erste Zeile
                    Call PutItemID(ASKText, "T2", "")                                           'Text für die zweite Zeile
                    Call PutItemID(ASKText, "T3", "")                                           'Text für die dritte Zeile
                    Call PutItemID(ASKText, "T4", "")                                           'Text für die vierte Zeile
                    Call PutItemID(ASKText, "T5", "")                                           'Text für die fünfte Zeile

                    Call PutItemID(ASKText, "B0", "OK")                                         'Text für Button 0
                    Call PutItemID(ASKText, "B1", "")                                           'Text für Button 1
                    Call PutItemID(ASKText, "B2", "")                                           'Text für Button 2
                    Call PutItemID(ASKText, "B3", "")                                           'Text für Button 3
                    Call PutItemID(ASKText, "B4", "")                                           'Text für Button 4
                    Call PutItemID(ASKText, "B5", "")                                           'Text für Button 5
                    Call PutItemID(ASKText, "BI", "I")                                          'Icon Information
                    DollarStatus = 0
                    Call ASK()                                  'Meldung

                    '----Liste wird erzeugt -----
                    Exit Sub


                ElseIf tlst3 > 0 Then                 'werden dreigliedrig
                    '--- Teilleistung mit 3 Stufen? ------
                    L_TL_TREE3(tlst1, tlst2, tlst3)
                    Exit Sub

                ElseIf tlst2 > 0 Then

                    '--- Teilleistungen mit 2 Stufen? ------
                    L_TL_TREE2(tlst1, tlst2)
                    Exit Sub

                ElseIf tlst1 > 0 Then
                    ' With only TL_ST1 set, each number is split once into a first-level prefix
                    ' and a remainder by L_TL_TREE1.
                    L_TL_TREE1(tlst1)
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ' Fehlermeldung receives the current stack trace and the exception; the object is only
            ' constructed here.
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not ODBC_cmd Is Nothing Then ODBC_cmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Builds a two-level view of groups and their entries. Groups come from KASGEW rows of type
    ''' "S" for GW_FIRMA, and entries come from KASTL for TL_FIRMA and catalogue uk_tl. The two are
    ''' linked by group number through a DataRelation. This method queries KASTL itself instead of
    ''' using L_TL_EIN, and fills its own GRU and TL tables rather than extending dtKASTL_ALL.
    ''' </summary>
    Private Sub L_TL_GRU()

        Call iBS_SetStatusText("Einlesen Stamm-Teilleistungen aktiv...")
        ' Refresh repaints the form so the status text is visible before the blocking database
        ' calls.
        Me.Refresh()

        ' tlgru is set before any data is read, so it stays True even when the method leaves early
        ' for lack of groups or entries.
        tlgru = True

        Dim resnr As String
        Dim ProST1 As String
        Dim ProST2 As String
        Dim bezeichnung As String
        Dim me1 As String

        ' GRU holds one row per group, with the key in GNR and the display text in BEZ. TL holds
        ' one row per entry: its group in GNR, its number in TNR, its display text in BEZ and its
        ' ME value in DIM.
        Dim DataSet As New DataSet
        Dim table As DataTable
        Dim tableTL As DataTable

        '--------Dataset aufbauen
        '------Gruppe oberste Ebene  -----
        table = New DataTable
        table.TableName = "GRU"
        table.Columns.Add("GNR", GetType(System.String))
        table.Columns.Add("BEZ", GetType(System.String))

        DataSet.Tables.Add(table)

        ''-------Tabelle Teilleistungen

        tableTL = New DataTable
        tableTL.TableName = "TL"

        tableTL.Columns.Add("GNR", GetType(System.String))
        tableTL.Columns.Add("TNR", GetType(System.String))
        tableTL.Columns.Add("BEZ", GetType(System.String))
        tableTL.Columns.Add("DIM", GetType(System.String))

        DataSet.Tables.Add(tableTL)

        ''------Datenbankanbindung  Servicetabelle und Teilleistungen
        Dim ODBC_cmd As New OdbcCommand
        ODBC_cmd.Parameters.Clear()

        Try
            ODBC_cmd.Connection = cnnPGMKAIBS

            ' ----------Servicetabelle Teilleistungen -------
            ODBC_cmd.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? ORDER BY NUMMER"
            ODBC_cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            ODBC_cmd.Parameters.Add("TYP", OdbcType.Char).Value = "S"     'Teilleistung wird selektiert
            ODBC_cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            ODBC_cmd.CommandType = CommandType.Text

            daKASGEW.SelectCommand = ODBC_cmd

            ' A new table is created on each call, so rows and columns from an earlier call never
            ' carry over.
            dtKASGEW = New DataTable
            dtKASGEW.Clear()

            ' Rows come in NUMMER order, which is the order the groups appear in GRU after the "0"
            ' group.
            daKASGEW.Fill(dtKASGEW)


            '---------Testen  ob servicetabellen mit Daten versorgt sind ----
            ' testen - wenn Servicetabelle leer, dann keine Bearbeitung von Stammteilleistungen möglich
            If dtKASGEW.Rows.Count = 0 Then

                ' Without groups the view cannot be built, so a warning is shown, tlzae is reset
                ' and TLANZ hidden. XXANZ is not assigned in this case.
                ASKText = ""

                Call PutItemID(ASKText, "T0", "Keine TL Gruppen vorhanden!")
                Call PutItemID(ASKText, "T1", "")                                           'Text für die erste Zeile
                Call PutItemID(ASKText, "T2", "")                                           'Text für die zweite Zeile
                Call PutItemID(ASKText, "T3", "")                                           'Text für die dritte Zeile
                Call PutItemID(ASKText, "T4", "")                                           'Text für die vierte Zeile
                Call PutItemID(ASKText, "T5", "")                                           'Text für die fünfte Zeile

                Call PutItemID(ASKText, "B0", "OK")                                         'Text für Button 0
                Call PutItemID(ASKText, "B1", "")                                           'Text für Button 1
                Call PutItemID(ASKText, "B2", "")                                           'Text für Button 2
                Call PutItemID(ASKText, "B3", "")                                           'Text für Button 3
                Call PutItemID(ASKText, "B4", "")                                           'Text für Button 4
                Call PutItemID(ASKText, "B5", "")                                           'Text für Button 5
                Call PutItemID(ASKText, "BI", "W")                                          'Icon Exclamation
                DollarStatus = 0
                Call ASK()                                  'Fehlermeldung

                tlzae = 0
                TLANZ.Hide()

                Exit Sub

            End If

        Catch ex As Exception
            ' Exit Sub keeps the later steps from running on an incomplete dtKASTGEW load.
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not ODBC_cmd Is Nothing Then ODBC_cmd.Dispose()
        End Try

        '------Add nötig -----
        table.Rows.Add("0", "Ohne Gruppe")

        '-----Schleife Servicetabelle Teilleistungen Gruppen ----
        For i = 0 To dtKASGEW.Rows.Count - 1

            ' The "0" group added just before this loop is the parent for entries with an empty
            ' GRUPPE; without it, adding the relation further down would throw for those entries.
            resnr = iBSStr(dtKASGEW.Rows.Item(i)("NUMMER")).Trim

            bezeichnung = iBSStr(dtKASGEW.Rows.Item(i)("BEZ1")).Trim

            ' Display text is number plus description: NUMMER "12" and BEZ1 "Abc" give "12 Abc".
            ' GNR keeps the bare number so that it can match TL.GNR.
            bezeichnung = resnr & " " & bezeichnung
            table.Rows.Add(resnr, bezeichnung)

        Next

        '----Daten für Listbox----
        ' SQL-Server
        Dim ODBC_cmdTL As New OdbcCommand
        ODBC_cmdTL.Parameters.Clear()

        Try
            ODBC_cmdTL.Connection = cnnPGMKAIBS
            ODBC_cmdTL.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER ASC"
            ODBC_cmdTL.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
            ODBC_cmdTL.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_tl
            ODBC_cmdTL.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            ODBC_cmdTL.CommandType = CommandType.Text

            daKASTL_ALL.SelectCommand = ODBC_cmdTL

            dtKASTL_ALL = New DataTable
            dtKASTL_ALL.Clear()

            daKASTL_ALL.Fill(dtKASTL_ALL)

            ' With no entries, the count is reset, TLANZ is hidden and the method ends without
            ' showing XXANZ.
            If dtKASTL_ALL.Rows.Count = 0 Then                               'Keine Daten vorhanden
                tlzae = 0
                TLANZ.Hide()
                Exit Sub
            End If

            tlzae = dtKASTL_ALL.Rows.Count

            ' L_PB_ANZ("EIN", count) is paired with L_PB_ANZ("AUS", 0) after the loop, and UPB
            ' advances once per row in between. On an exception the "AUS" call is skipped.
            Call L_PB_ANZ("EIN", tlzae)

            Dim tlzae_alt As Integer = 0

            '-----------Einlesen Teilleistungen aus der Datenbank und ergänzen Datatables----------
            For i = 0 To dtKASTL_ALL.Rows.Count - 1

                UPB.PerformStep()
                tlzae_alt = i Mod 100

                ' The status text is updated every 100 rows but not on the first one: with 250
                ' rows it changes at i = 100 and i = 200.
                If tlzae_alt = 0 And i > 0 Then
                    Call iBS_SetStatusText("Einlesen Stamm-TL ['" & i & "' von'" & tlzae & "'] aktiv...")
                    Me.Refresh()
                End If

                ' GRUPPE gives the parent group and NUMMER the entry's own number. Both are
                ' trimmed so they compare equal to the trimmed group numbers stored in GRU.
                ProST1 = iBSStr(dtKASTL_ALL.Rows.Item(i)("GRUPPE")).Trim
                ProST2 = iBSStr(dtKASTL_ALL.Rows.Item(i)("NUMMER")).Trim
                bezeichnung = iBSStr(dtKASTL_ALL.Rows.Item(i)("BEZ")).Trim
                me1 = iBSStr(dtKASTL_ALL.Rows.Item(i)("ME")).Trim

                bezeichnung = ProST2 & " " & bezeichnung


                ' Entries without a group are attached to the "0" group, so that every TL row has
                ' a parent in GRU.
                If ProST1 = "" Then                                                            'keine Struktur

                    tableTL.Rows.Add("0", ProST2, bezeichnung, me1)

                Else
                    tableTL.Rows.Add(ProST1, ProST2, bezeichnung, me1)

                End If


            Next

            Call L_PB_ANZ("AUS", 0)

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not ODBC_cmdTL Is Nothing Then ODBC_cmdTL.Dispose()
        End Try

        ' The relation is added in its own Try, so a broken group structure only produces a
        ' warning; the DataSet is still bound to XXANZ afterwards, just without the relation.
        Try
            'beziehung(en) anlegen
            Dim myRelation As DataRelation
            Dim FieldsSource() As DataColumn
            Dim FieldsDestination() As DataColumn

            'Relation kommt von der obersten zur nächsten Ebene
            FieldsSource = New DataColumn() {DataSet.Tables("gru").Columns("GNR")}              'von Gruppe
            FieldsDestination = New DataColumn() {DataSet.Tables("tl").Columns("GNR")}          'zu Teilleistung

            ' Adding the relation creates a unique constraint on GRU.GNR and a foreign key on
            ' TL.GNR and checks the existing rows. A duplicate group number, or an entry whose
            ' GRUPPE is not among the KASGEW numbers, makes Add throw and leads to the warning.
            ' The tables are looked up as "gru" and "tl"; the lookup ignores case when only one
            ' table matches, so these names find GRU and TL.
            myRelation = New DataRelation("GNR_TNR", FieldsSource, FieldsDestination)
            DataSet.Relations.Add(myRelation)

        Catch ex As Exception
            MessageBox.Show("Die Struktur der Stammteilleistungsgruppen ist fehlerhaft!", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        'Grid zu dem Dataset zuweisen
        XXANZ.DataSource = DataSet

        'Grid sichtbar
        XXANZ.Show()
        ' XXANZ takes the place of TLANZ as the visible view.
        TLANZ.Hide()

    End Sub

    ''' <summary>
    ''' Loads every KASTL entry for TL_FIRMA and catalogue uk_tl into a new dtKASTL_ALL. It adds the
    ''' display columns OZ (number), BZ (description) and EK (formatted KOS) and trims ME in place.
    ''' L_TL_TREE and the level builders read this table, and L_TL_TREE1 calls this method again as
    ''' its fallback.
    ''' </summary>
    Private Sub L_TL_EIN()

        Call iBS_SetStatusText("Einlesen Stamm-Teilleistungen aktiv...")
        Me.Refresh()

        ' SQL-Server
        Dim ODBC_cmdTL As New OdbcCommand
        ODBC_cmdTL.Parameters.Clear()

        Try
            ODBC_cmdTL.Connection = cnnPGMKAIBS

            '----Daten für Listbox----
            ODBC_cmdTL.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            ODBC_cmdTL.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
            ODBC_cmdTL.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_tl
            ODBC_cmdTL.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            ODBC_cmdTL.CommandType = CommandType.Text

            daKASTL_ALL.SelectCommand = ODBC_cmdTL

            ' Creating a new table here is what lets the Columns.Add calls below succeed on every
            ' run; adding OZ, BZ or EK to a table that already has them would throw.
            dtKASTL_ALL = New DataTable
            dtKASTL_ALL.Clear()

            daKASTL_ALL.Fill(dtKASTL_ALL)

            ' With no rows, tlzae is 0, TLANZ is hidden and the extra columns are not added, so
            ' callers then see an empty table.
            If dtKASTL_ALL.Rows.Count = 0 Then                               'Keine Daten vorhanden
                tlzae = 0
                TLANZ.Hide()
                Exit Sub
            End If

            tlzae = dtKASTL_ALL.Rows.Count

            Call L_PB_ANZ("EIN", tlzae)

            dtKASTL_ALL.Columns.Add("OZ", GetType(System.String))
            dtKASTL_ALL.Columns.Add("BZ", GetType(System.String))
            dtKASTL_ALL.Columns.Add("EK", GetType(System.String))

            Dim tlzae_alt As Integer = 0
            '-----------Einlesen Teilleistungen aus der Datenbank und ergänzen Datatables----------
            For i = 0 To dtKASTL_ALL.Rows.Count - 1
                UPB.PerformStep()

                Dim Row As DataRow = dtKASTL_ALL.Rows(i)
                Dim iPruef = dtKASTL_ALL.Rows.Count 'erstellt für Testzwecke: wie oft im Loop
                ' OZ and BZ receive trimmed copies of NUMMER and BEZ, while ME is overwritten with
                ' its own trimmed value.
                Row("OZ") = iBSStr(dtKASTL_ALL.Rows.Item(i)("NUMMER")).Trim
                Row("BZ") = iBSStr(dtKASTL_ALL.Rows.Item(i)("BEZ")).Trim
                Row("ME") = iBSStr(dtKASTL_ALL.Rows.Item(i)("ME")).Trim
                ' KOS is formatted with two decimals and the group separator of the current
                ' culture: 1234.5 becomes "1,234.50" with English settings and "1.234,50" with
                ' German ones.
                Row("EK") = iBSDec(dtKASTL_ALL.Rows.Item(i)("KOS")).ToString("###,###,##0.00")

                ' A zero cost is shown as an empty cell instead of "0.00".
                If iBSDec(dtKASTL_ALL.Rows.Item(i)("KOS")) = 0 Then
                    Row("EK") = ""
                End If

            Next
            ' Only reached without an exception, so a failure inside the loop leaves out this
            ' closing "AUS" call.
            Call L_PB_ANZ("AUS", 0)

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not ODBC_cmdTL Is Nothing Then ODBC_cmdTL.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Builds a one-level tree from dtKASTL_ALL, which L_TL_EIN must have filled. Each NUMMER is
    ''' cut after tlst1 characters: the prefix names a first-level node in table st1, and any
    ''' remainder turns the entry into a position in table pos under that node. Any failure ends in
    ''' the error dialog, clears tltre and reloads the flat data through L_TL_EIN. Such failures
    ''' include a NUMMER shorter than tlst1 and a position without a matching first-level entry.
    ''' </summary>
    Private Sub L_TL_TREE1(ByVal tlst1 As Object)

        '--- Einlesen Dataset Liste Struktur einstufig ----
        '********************
        ' Routine zum Einlesen der Daten für die Tabellen - eine Stufe
        '
        ' tlst1 = Einstellung 1. Stufe
        '********************

        Dim tst1 As String = ""
        Dim pos1 As String = ""
        Dim ziffer As Integer = 0

        Try
            Dim DataSet As New DataSet
            Dim table As DataTable
            Dim tablePos As DataTable

            '--------Dataset aufbauen

            '--------Tabelle STUFE1
            table = New DataTable
            ' st1 holds the prefix in S1, number plus description in TX and the full number in OZ,
            ' while pos adds the remainder as S0.
            table.TableName = "st1"

            table.Columns.Add("S1", GetType(System.String))
            table.Columns.Add("TX", GetType(System.String))
            table.Columns.Add("OZ", GetType(System.String))

            DataSet.Tables.Add(table)

            '--------Tabelle Position
            tablePos = New DataTable
            tablePos.TableName = "pos"

            tablePos.Columns.Add("S1", GetType(System.String))
            tablePos.Columns.Add("S0", GetType(System.String))
            tablePos.Columns.Add("TX", GetType(System.String))
            tablePos.Columns.Add("OZ", GetType(System.String))

            DataSet.Tables.Add(tablePos)

            Dim pos As Integer = 0

            Dim rstu1, rstu2, rstu3, me1 As String
            Dim rgan As Double

            '-----------Iteration Verarbeitung aus der Datenbank in den DataTabellen----------
            For i As Integer = 0 To dtKASTL_ALL.Rows.Count - 1

                ' Split example with tlst1 = 2: NUMMER "12345" gives prefix "12" and remainder
                ' "345", so it becomes a position under "12". NUMMER "12" leaves an empty
                ' remainder and becomes the first-level entry "12". NUMMER "1" is shorter than 2
                ' characters, so Substring throws and the Catch takes over.
                rstu1 = iBSStr(dtKASTL_ALL.Rows.Item(i)("NUMMER")).Trim
                rstu2 = iBSStr(dtKASTL_ALL.Rows.Item(i)("BEZ")).Trim                                    'Text erste Stufe
                rstu3 = rstu1 & " " & rstu2
                me1 = iBSStr(dtKASTL_ALL.Rows.Item(i)("ME")).Trim
                rgan = CDbl(iBSDec(dtKASTL_ALL.Rows.Item(i)("KOS")).ToString("###,###,##0.00"))   'GS-Kosten

                '--------Stufe 1
                tst1 = rstu1.Substring(0, CInt(tlst1))

                '----- Prüfung ob z .B. 500 dabei-----
                ziffer = rstu1.Length
                '-----ausschneiden der letzten Positionen
                pos1 = rstu1.Substring(CInt(tlst1), CInt(ziffer - tlst1))
                '----ist nur die erste Stufe gefüllt dann Eintrag in die erste Stufe
                If pos1 <> "" Then
                    tablePos.Rows.Add(tst1, pos1, rstu3, rstu1)
                    pos = 0
                Else
                    If tst1 <> "" Then
                        table.Rows.Add(tst1, rstu3, rstu1)
                        pos = 0
                    End If

                End If

            Next                     '---- nächster Record

            'beziehung(en) anlegen
            Dim myRelation As DataRelation
            Dim FieldsSource() As DataColumn
            Dim FieldsDestination() As DataColumn

            FieldsSource = New DataColumn() {DataSet.Tables("st1").Columns("S1")}              'von 1. Stufe
            FieldsDestination = New DataColumn() {DataSet.Tables("pos").Columns("S1")}               'zu Position

            ' Adding the relation enforces unique S1 values in st1 and a parent for every pos row.
            ' A position "12345" without an entry "12", or two entries numbered "12", makes Add
            ' throw and sends control to the Catch.
            myRelation = New DataRelation("S1_S0", FieldsSource, FieldsDestination)
            DataSet.Relations.Add(myRelation)

            'Grid zu dem Dataset zuweisen
            XXANZ.DataSource = DataSet
            'Grid sichtbar
            XXANZ.Show()
            ' XXANZ takes the place of TLANZ as the visible view.
            TLANZ.Hide()

        Catch ex As Exception
            ' Number-length errors and relation failures both reach this same dialog, which uses
            ' icon code "F".
            ASKText = ""

            Call PutItemID(ASKText, "T0", "Die Struktur der TL-Nummer ist fehlerhaft!")
            Call PutItemID(ASKText, "T1", "")                                           'Text für die erste Zeile
            Call PutItemID(ASKText, "T2", "")                                           'Text für die zweite Zeile
            Call PutItemID(ASKText, "T3", "")                                           'Text für die dritte Zeile
            Call PutItemID(ASKText, "T4", "")                                           'Text für die vierte Zeile
            Call PutItemID(ASKText, "T5", "")                                           'Text für die fünfte Zeile

            Call PutItemID(ASKText, "B0", "OK")                                         'Text für Button 0
            Call PutItemID(ASKText, "B1", "")                                           'Text für Button 1
            Call PutItemID(ASKText, "B2", "")                                           'Text für Button 2
            Call PutItemID(ASKText, "B3", "")                                           'Text für Button 3
            Call PutItemID(ASKText, "B4", "")                                           'Text für Button 4
            Call PutItemID(ASKText, "B5", "")                                           'Text für Button 5
            Call PutItemID(ASKText, "BI", "F")                                          'Icon Fehler
            DollarStatus = 0
            Call ASK()                                  'Fehlermeldung

            ' Clearing tltre makes later L_TL_TREE calls skip every tree builder until it is set
            ' to True again. The following L_TL_EIN call reloads dtKASTL_ALL from a new table, so
            ' the flat data is rebuilt in full.
            tltre = False                                                       'keine Struktur vorhanden

            '--- kein Eintrag vorhanden dann voller Tabelleneinlesung ----
            Call L_TL_EIN()

        Finally
        End Try      ' Beenden der Fehlerüberwachung

    End Sub

End Class
