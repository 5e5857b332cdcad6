' Reads the project's position rows from dtKABPOS and turns them into a hierarchical DataSet bound
' to OZANZ, plus a flat print table bound to FIANZ. L_OZ_TREE1 handles one stage level and
' L_OZ_TREE2 handles two. For each row, KAS113_LSHIFT splits the OZ into the G_ST*, G_POS, G_IND
' and G_DROZ values; these decide whether the row becomes a stage row or a position row, and they
' build its display text. After the loop, DataRelations on the stage-key columns link the stage
' tables to the position table. Any exception in the build shows a message through ASK, then
' either clicks tsm_KABOZ111 or falls back to L_OZ_LIST with P_TREE set False.
Imports System.Runtime.InteropServices
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.GL.GLModule
Imports CYLARIA.ENTW.GL.UFModule


Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Prozeduren/Funktionen"
    ''' <summary>
    ''' Builds the one-level view: table st1 holds stage rows keyed by S1, and table pos holds
    ''' position rows that carry their parent's S1 in S1 and the position key in S0. It also resets
    ''' and refills dtPOS, LEPO and the ANZ_OZ and ANZ_HT values, replacing whatever an earlier
    ''' build left in those members.
    ''' </summary>
    Private Sub L_OZ_TREE1()

        'Lesen und Anzeigen OZ_Struktur mit Positionsdetails

        Dim i1 As Integer
        Dim iP As Integer
        Dim iZ As Integer
        Dim iM As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim i4 As Integer

        Dim st0 As String
        Dim st1 As String
        Dim st2 As String
        Dim st3 As String
        Dim st4 As String
        Dim st5 As String

        Dim stoz As String
        Dim sttx As String

        Dim a As DataSet
        Dim dtst1 As DataTable
        Dim dtst2 As DataTable
        Dim dtst3 As DataTable
        Dim dtst4 As DataTable
        Dim dtsti As DataTable
        Dim dtTabPos As DataTable

        Dim dtc1() As DataColumn
        Dim dtc2() As DataColumn
        Dim dcr As DataRelation

        Dim MN As Long
        Dim ID As Long

        Dim ID_ST As Long
        Dim ID_HT As Long

        Dim POSINFO As String
        Dim POZ As String

        Dim POPA As String
        Dim ALI As String
        Dim KEX As String
        Dim MEN As String
        Dim EP As String
        Dim [DIM] As String
        Dim TEX As String

        Try

            ' A fresh DataSet on every call, so no tables or relations from a previous build carry
            ' over; this is the object later bound to OZANZ.
            a = New DataSet

            'Definiere Stufentabelle
            dtst1 = New DataTable
            dtst1.TableName = "st1"

            'spalten erstellen (alle Daten als Zeichen!)
            dtst1.Columns.Add("S1", GetType(System.String))
            dtst1.Columns.Add("TX", GetType(System.String))
            dtst1.Columns.Add("OZ", GetType(System.String))

            'Tabelle dem DataSet hinzufügen
            a.Tables.Add(dtst1)


            ' pos is the child table; S0 gets the position key, with the index appended when the
            ' row has one.
            dtTabPos = New DataTable
            dtTabPos.TableName = "pos"

            'spalten erstellen (alle Daten als Zeichen!)
            dtTabPos.Columns.Add("S1", GetType(System.String))
            dtTabPos.Columns.Add("S0", GetType(System.String))
            dtTabPos.Columns.Add("TX", GetType(System.String))
            dtTabPos.Columns.Add("OZ", GetType(System.String))

            'Tabelle dem DataSet hinzufügen
            a.Tables.Add(dtTabPos)


            'einlesen

            iM = dtKABPOS.Rows.Count()
            iZ = 0
            LEPO = ""

            'statt Hinweistextpositionen überlesen
            ID_ST = 0
            ID_HT = 0

            ' dtPOS is a member, not a local, and is rebuilt here on every call; after the loop it
            ' feeds FIANZ through dvPOS.
            dtPOS = New DataTable
            'spalten erstellen (alle Daten als Zeichen!) (DOZ = INFO; OZ_=Positionsnummer)
            dtPOS.Columns.Add("DOZ", GetType(System.String))
            dtPOS.Columns.Add("OZ_", GetType(System.String))
            dtPOS.Columns.Add("TEX", GetType(System.String))
            dtPOS.Columns.Add("MEN", GetType(System.String))
            dtPOS.Columns.Add("ME_", GetType(System.String))
            dtPOS.Columns.Add("ALL", GetType(System.String))

            For i1 = 0 To dtKABPOS.Rows.Count - 1

                ' The progress interval grows with the row count. Example: 250 rows falls in the
                ' under-500 band, so iP is i1 Mod 50 and the bar steps at rows 50, 100, 150 and
                ' 200, four steps in all; 6000 rows steps every 1000.
                If dtKABPOS.Rows.Count < 100 Then
                    iP = i1 Mod 10

                ElseIf dtKABPOS.Rows.Count < 500 Then
                    iP = i1 Mod 50

                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    iP = i1 Mod 100

                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    iP = i1 Mod 200

                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    iP = i1 Mod 300

                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    iP = i1 Mod 400

                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    iP = i1 Mod 500

                Else
                    iP = i1 Mod 1000

                End If


                ' The i1 > 0 test prevents a step at the first row, where every modulus is 0.
                ' Refresh repaints the form so the status text appears during the long loop.
                If iP = 0 And i1 > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText(String.Concat("Einlesen der Positionen ['", CStr(i1), "' von'", CStr(dtKABPOS.Rows.Count()), "'] aktiv..."))
                    Refresh()
                End If

                'OZ
                stoz = iBSStr(dtKABPOS.Rows(i1)("OZ"))

                'Text
                sttx = iBSStr(dtKABPOS.Rows(i1)("TEXT")).Trim.Replace(vbCrLf, " ")


                'lesen st1
                'Muster
                '00
                '0025
                Call KAS113_LSHIFT(stoz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)


                'Print-Info
                Try

                    ' This has its own Try: an exception while building this print row is
                    ' swallowed. The row is then simply missing from dtPOS, and the outer handler,
                    ' which would switch to list mode, is not reached.
                    drPOS = dtPOS.NewRow()

                    drPOS("DOZ") = G_DROZ
                    drPOS("OZ_") = dtKABPOS.Rows(i1)("OZ")
                    drPOS("TEX") = String.Concat(iBSStr(dtKABPOS.Rows(i1)("TEXT")).Trim, vbCr, iBSStr(dtKABPOS.Rows(i1)("LANG")).Trim)
                    drPOS("MEN") = iBSDec(dtKABPOS.Rows(i1)("LV_MENGE")).ToString("###,###,##0.000")
                    ' A zero quantity formats as "0,000" under a comma-decimal culture; that text
                    ' is blanked so rows without a quantity show no number.
                    If drPOS("MEN") = "0,000" Then drPOS("MEN") = ""
                    drPOS("ME_") = iBSStr(dtKABPOS.Rows(i1)("DIM")).Trim

                    ' ALL concatenates text, quantity and unit into one string column.
                    drPOS("ALL") = drPOS("TEX") & drPOS("MEN") & drPOS("ME_")

                    dtPOS.Rows.Add(drPOS)


                Catch ex As Exception

                End Try

                ' The values read here and below are the ones KAS113_LSHIFT left for this row's
                ' OZ. An empty G_POS marks a stage or heading row, which gets only its display OZ
                ' and text. A non-empty G_POS is a position whose info line is assembled from
                ' quantity, price and item type.
                If G_POS = "" Then
                    'Text lang
                    POSINFO = String.Concat(G_DROZ, " ", sttx)

                Else
                    'ZAEHLER
                    If G_IND = "HT" Then 'nur Hinweistexte
                        ' Only rows with a position part are counted: index "HT" goes to ID_HT,
                        ' and every other index, including none, goes to ID_ST.
                        ID_HT = ID_HT + 1
                    Else
                        ID_ST = ID_ST + 1
                    End If

                    POSINFO = vbNullString

                    'Menge
                    If iBSDec(dtKABPOS.Rows(i1).Item("LV_MENGE")) = 0 Then
                        MEN = ""
                    Else
                        ' Example: LV_MENGE 12.5 with DIM "m" gives "[12.500 m]" using the
                        ' culture's separators. A zero quantity leaves MEN empty, so it drops out
                        ' of POSINFO.
                        MEN = String.Concat("[", iBSDec(dtKABPOS.Rows(i1).Item("LV_MENGE")).ToString("###,###,##0.000"), " ", iBSStr(dtKABPOS.Rows(i1).Item("DIM")).Trim, "]")

                    End If

                    'EP
                    If iBSDec(dtKABPOS.Rows(i1).Item("EP_ZIEL")) <> 0 Then
                        ' EP_ZIEL takes precedence over EP_KAL; a value of exactly zero counts as
                        ' absent, so when both are zero EP stays empty.
                        EP = String.Concat("[", iBSDec(dtKABPOS.Rows(i1).Item("EP_ZIEL")).ToString("###,###,##0.00"), " €]")
                    ElseIf iBSDec(dtKABPOS.Rows(i1).Item("EP_KAL")) <> 0 Then
                        EP = String.Concat("[", iBSDec(dtKABPOS.Rows(i1).Item("EP_KAL")).ToString("###,###,##0.00"), " €]")
                    Else
                        EP = ""
                    End If

                    'Einlesen Positionsart

                    POPA = iBSStr(dtKABPOS.Rows(i1).Item("POSART")).Trim

                    ALI = ""


                    ' Rows whose POSART is "N" or converts to 1 skip the L_LESE_PA lookup and keep
                    ' ALI empty. VB's Or evaluates both sides, so iBSInt also runs in the "N"
                    ' case.
                    If POPA = "N" Or iBSInt(dtKABPOS.Rows(i1).Item("POSART")) = 1 Then
                        'keine Postenart

                    Else
                        Call L_LESE_PA(POPA, ALI)

                        ' ALI is read back after L_LESE_PA; when it is non-empty it goes in front
                        ' of MEN in brackets. For example, ALI "X" and MEN "[2.000 St]" give
                        ' "[X][2.000 St]".
                        If ALI = "" Then
                        Else


                            If MEN = "" Then
                                MEN = "[" & ALI & "]"
                            Else
                                MEN = "[" & ALI & "]" & MEN
                            End If

                        End If

                    End If

                    ' POSINFO always starts with G_DROZ and ends with the text; MEN and EP are
                    ' inserted between them, each joined by " · ", only when non-empty.
                    If EP <> "" And MEN <> "" Then
                        POSINFO = String.Concat(G_DROZ, " · ", MEN, " · ", EP, " · ", sttx)
                    ElseIf EP <> "" Then
                        POSINFO = String.Concat(G_DROZ, " · ", EP, " · ", sttx)
                    ElseIf MEN <> "" Then
                        POSINFO = String.Concat(G_DROZ, " · ", MEN, " · ", sttx)
                    Else
                        POSINFO = String.Concat(G_DROZ, " · ", sttx)
                    End If

                End If


                'Stufentexte verarbeiten

                If G_POS <> "" Then
                    ' In VB a string compared with Nothing is also equal when it is empty, so a
                    ' position with no index keys on G_POS alone. Otherwise the key is G_POS & "_"
                    ' & G_IND; for example, "0010" and "HT" give "0010_HT".
                    If G_IND = Nothing Then
                        dtTabPos.Rows.Add(G_ST1, G_POS, POSINFO, stoz)
                    Else
                        dtTabPos.Rows.Add(G_ST1, String.Concat(G_POS, "_", G_IND), POSINFO, stoz)
                    End If
                    iZ = 0

                ElseIf G_ST1 <> "" Then
                    ' A stage row. Its S1 must be unique in st1, because the relation added after
                    ' the loop puts a unique constraint on st1.S1.
                    dtst1.Rows.Add(G_ST1, POSINFO, stoz)
                    iZ = 0

                ElseIf G_POS = "" And G_IND <> "" Then
                    ' A row with neither a position nor a stage but with an index becomes a stage
                    ' row keyed by G_IND, with the index repeated in front of its text.
                    dtst1.Rows.Add(G_IND, String.Concat(G_IND, " ", POSINFO), stoz)
                End If

                'erste Leistungsposition merken
                If LEPO = "" And iBSBool(dtKABPOS.Rows(i1)("KZ_STUFE")) = False Then
                    ' LEPO keeps the OZ of the first row whose KZ_STUFE is false; it stays empty
                    ' if every row is flagged as a stage.
                    LEPO = iBSStr(dtKABPOS.Rows(i1)("OZ"))
                End If

            Next i1

            ' The counters are written once, as whole-number text, after the loop rather than per
            ' row.
            ANZ_OZ.Value = ID_ST.ToString("####0")
            ANZ_HT.Value = ID_HT.ToString("####0")
            Call iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Refresh()

            'Relation erstellen 
            'Spalten, die die Relation definieren, erstellen 
            dtc1 = {dtst1.Columns("S1")}
            dtc2 = {dtTabPos.Columns("S1")}

            'Relation erzeugen 
            dcr = New DataRelation("S1_S0", dtc1, dtc2)

            ' Adding the relation with default settings also creates a unique constraint on st1.S1
            ' and a foreign key on pos.S1, and it checks the existing rows. A duplicate stage key,
            ' or a position whose S1 has no st1 row, therefore throws here and lands in the Catch,
            ' which switches the display to list mode. Empty tables pass.
            a.Relations.Add(dcr)

            ' DS_OZANZ keeps the same DataSet object that is bound to OZANZ.
            OZANZ.DataSource = a
            DS_OZANZ = a

            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS


            'referenz aufbereiten
            If PROJEKT_NR = PROJEKT_REF Then

                ' When the project is its own reference, dtKABPOS_REF points to the same table
                ' object and ROANZ is bound to the same DataSet; no separate copy is built.
                dtKABPOS_REF = dtKABPOS

                ROANZ.DataSource = a

            End If

        Catch ex As Exception

            ' Reached by any exception in the build, including the relation checks above. ASKText
            ' is rebuilt from scratch as T* text lines and B* button captions.
            ASKText = ""
            PutItemID(ASKText, "T0", String.Concat("Die OZ Struktur des Projektes ist fehlerhaft [OZ Maske='", OZMaske, "']! Es wird eine Liste erzeugt!"))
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

            PutItemID(ASKText, "BI", "?")

            'dollerstatus
            '0 = Mitteilung starten
            '1 = abfrage starten
            '2 = aufruf modal bleibt
            '3 = bearbeiten letzter Befehl


            DollarStatus = 0
            ASK()

            ' After ASK returns, DollarStatus 2 clicks tsm_KABOZ111; any other value sets P_TREE
            ' False and shows the structure through L_OZ_LIST instead.
            If DollarStatus = 2 Then
                tsm_KABOZ111.PerformClick()
            Else
                P_TREE = False
                L_OZ_LIST()
            End If

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Two-level variant: st2 holds top stages keyed by S2, st1 holds second-level stages keyed by
    ''' the pair S2 and S1, and pos carries both keys plus S0. Row reading, counting and text
    ''' building match L_OZ_TREE1. The differences are the extra table, the placeholder stage row
    ''' and the two relations.
    ''' </summary>
    Private Sub L_OZ_TREE2()

        'Lesen und Anzeigen OZ_Struktur mit Positionsdetails

        Dim i1 As Integer
        Dim iP As Integer
        Dim iZ As Integer
        Dim iM As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim i4 As Integer

        Dim st0 As String
        Dim st1 As String
        Dim st2 As String
        Dim st3 As String
        Dim st4 As String
        Dim st5 As String

        Dim stoz As String
        Dim sttx As String

        Dim a As DataSet
        Dim dtst1 As DataTable
        Dim dtst2 As DataTable
        Dim dtst3 As DataTable
        Dim dtst4 As DataTable
        Dim dtsti As DataTable
        Dim dtTabPos As DataTable

        Dim dtc1() As DataColumn
        Dim dtc2() As DataColumn
        Dim dcr As DataRelation

        Dim MN As Long
        Dim ID As Long

        Dim ID_ST As Long
        Dim ID_HT As Long

        Dim POSINFO As String
        Dim POZ As String

        Dim POPA As String
        Dim ALI As String
        Dim KEX As String
        Dim MEN As String
        Dim EP As String
        Dim [DIM] As String
        Dim TEX As String


        Try

            a = New DataSet

            'Definiere Stufentabelle
            dtst2 = New DataTable
            dtst2.TableName = "st2"
            'spalten erstellen (alle Daten als Zeichen!)
            dtst2.Columns.Add("S2", GetType(System.String))
            dtst2.Columns.Add("TX", GetType(System.String))
            dtst2.Columns.Add("OZ", GetType(System.String))
            'Tabelle dem DataSet hinzufügen
            a.Tables.Add(dtst2)

            'Definiere Stufentabelle
            dtst1 = New DataTable
            ' st1 repeats its parent's S2, so the composite key S2, S1 distinguishes second-level
            ' stages that share an S1 under different top stages.
            dtst1.TableName = "st1"
            'spalten erstellen (alle Daten als Zeichen!)
            dtst1.Columns.Add("S2", GetType(System.String))
            dtst1.Columns.Add("S1", GetType(System.String))
            dtst1.Columns.Add("TX", GetType(System.String))
            dtst1.Columns.Add("OZ", GetType(System.String))
            'Tabelle dem DataSet hinzufügen
            a.Tables.Add(dtst1)


            dtTabPos = New DataTable
            dtTabPos.TableName = "pos"
            'spalten erstellen (alle Daten als Zeichen!)
            dtTabPos.Columns.Add("S2", GetType(System.String))
            dtTabPos.Columns.Add("S1", GetType(System.String))
            dtTabPos.Columns.Add("S0", GetType(System.String))
            dtTabPos.Columns.Add("TX", GetType(System.String))
            dtTabPos.Columns.Add("OZ", GetType(System.String))
            'Tabelle dem DataSet hinzufügen
            a.Tables.Add(dtTabPos)


            'einlesen

            iM = dtKABPOS.Rows.Count()
            iZ = 0
            LEPO = ""

            'statt Hinweistextpositionen überlesen
            ID_ST = 0
            ID_HT = 0

            ' Replaced on every call, exactly as in L_OZ_TREE1, with the same six text columns.
            dtPOS = New DataTable
            'spalten erstellen (alle Daten als Zeichen!) (DOZ = INFO; OZ_=Positionsnummer)
            dtPOS.Columns.Add("DOZ", GetType(System.String))
            dtPOS.Columns.Add("OZ_", GetType(System.String))
            dtPOS.Columns.Add("TEX", GetType(System.String))
            dtPOS.Columns.Add("MEN", GetType(System.String))
            dtPOS.Columns.Add("ME_", GetType(System.String))
            dtPOS.Columns.Add("ALL", GetType(System.String))

            For i1 = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 100 Then
                    iP = i1 Mod 10

                ElseIf dtKABPOS.Rows.Count < 500 Then
                    iP = i1 Mod 50

                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    iP = i1 Mod 100

                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    iP = i1 Mod 200

                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    iP = i1 Mod 300

                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    iP = i1 Mod 400

                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    iP = i1 Mod 500

                Else
                    iP = i1 Mod 1000

                End If


                If iP = 0 And i1 > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText(String.Concat("Einlesen der Positionen ['", CStr(i1), "' von'", CStr(dtKABPOS.Rows.Count()), "'] aktiv..."))
                    Refresh()
                End If

                'OZ
                stoz = iBSStr(dtKABPOS.Rows(i1)("OZ"))

                'Text
                sttx = iBSStr(dtKABPOS.Rows(i1)("TEXT")).Trim.Replace(vbCrLf, " ")


                'lesen st1
                'Muster
                '00
                '0025
                Call KAS113_LSHIFT(stoz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)


                'Print-Info
                Try

                    drPOS = dtPOS.NewRow()

                    drPOS("DOZ") = G_DROZ
                    drPOS("OZ_") = dtKABPOS.Rows(i1)("OZ")
                    drPOS("TEX") = String.Concat(iBSStr(dtKABPOS.Rows(i1)("TEXT")).Trim, vbCr, iBSStr(dtKABPOS.Rows(i1)("LANG")).Trim)
                    drPOS("MEN") = iBSDec(dtKABPOS.Rows(i1)("LV_MENGE")).ToString("###,###,##0.000")
                    If drPOS("MEN") = "0,000" Then drPOS("MEN") = ""
                    drPOS("ME_") = iBSStr(dtKABPOS.Rows(i1)("DIM")).Trim

                    drPOS("ALL") = drPOS("TEX") & drPOS("MEN") & drPOS("ME_")

                    dtPOS.Rows.Add(drPOS)


                Catch ex As Exception

                End Try

                If G_POS = "" Then
                    'Text lang
                    POSINFO = String.Concat(G_DROZ, " ", sttx)

                Else
                    'ZAEHLER
                    If G_IND = "HT" Then 'nur Hinweistexte
                        ID_HT = ID_HT + 1
                    Else
                        ID_ST = ID_ST + 1
                    End If

                    POSINFO = vbNullString

                    'Menge
                    If iBSDec(dtKABPOS.Rows(i1).Item("LV_MENGE")) = 0 Then
                        MEN = ""
                    Else
                        MEN = String.Concat("[", iBSDec(dtKABPOS.Rows(i1).Item("LV_MENGE")).ToString("###,###,##0.000"), " ", iBSStr(dtKABPOS.Rows(i1).Item("DIM")).Trim, "]")

                    End If

                    'EP
                    If iBSDec(dtKABPOS.Rows(i1).Item("EP_ZIEL")) <> 0 Then
                        EP = String.Concat("[", iBSDec(dtKABPOS.Rows(i1).Item("EP_ZIEL")).ToString("###,###,##0.00"), " €]")
                    ElseIf iBSDec(dtKABPOS.Rows(i1).Item("EP_KAL")) <> 0 Then
                        EP = String.Concat("[", iBSDec(dtKABPOS.Rows(i1).Item("EP_KAL")).ToString("###,###,##0.00"), " €]")
                    Else
                        EP = ""
                    End If

                    'Einlesen Positionsart

                    POPA = iBSStr(dtKABPOS.Rows(i1).Item("POSART")).Trim

                    ALI = ""


                    If POPA = "N" Or iBSInt(dtKABPOS.Rows(i1).Item("POSART")) = 1 Then
                        'keine Postenart

                    Else
                        Call L_LESE_PA(POPA, ALI)

                        If ALI = "" Then
                        Else


                            If MEN = "" Then
                                MEN = "[" & ALI & "]"
                            Else
                                MEN = "[" & ALI & "]" & MEN
                            End If

                        End If

                    End If

                    If EP <> "" And MEN <> "" Then
                        POSINFO = String.Concat(G_DROZ, " · ", MEN, " · ", EP, " · ", sttx)
                    ElseIf EP <> "" Then
                        POSINFO = String.Concat(G_DROZ, " · ", EP, " · ", sttx)
                    ElseIf MEN <> "" Then
                        POSINFO = String.Concat(G_DROZ, " · ", MEN, " · ", sttx)
                    Else
                        POSINFO = String.Concat(G_DROZ, " · ", sttx)
                    End If

                End If


                'Stufentexte verarbeiten

                If G_POS <> "" Then
                    ' iZ is 1 only right after an st2 row. If the next row is already a position,
                    ' a placeholder st1 row is inserted with text "S2.S1" and OZ "Fehlstufe", so
                    ' the position has a parent for the S1_S0 relation. iZ is then cleared, so
                    ' each st2 row gets at most one placeholder.
                    If iZ = 1 Then
                        dtst1.Rows.Add(G_ST2, G_ST1, String.Concat(G_ST2, ".", G_ST1), "Fehlstufe")
                    End If

                    ' Same S0 rule as L_OZ_TREE1: an empty or Nothing index keys on G_POS alone,
                    ' and any other index is appended after "_".
                    If G_IND = Nothing Then
                        dtTabPos.Rows.Add(G_ST2, G_ST1, G_POS, POSINFO, stoz)
                    Else
                        dtTabPos.Rows.Add(G_ST2, G_ST1, String.Concat(G_POS, "_", G_IND), POSINFO, stoz)
                    End If
                    iZ = 0

                ElseIf G_ST1 <> "" Then
                    ' A regular second-level stage clears iZ, so the positions after it need no
                    ' placeholder.
                    dtst1.Rows.Add(G_ST2, G_ST1, POSINFO, stoz)
                    iZ = 0

                ElseIf G_ST2 <> "" Then
                    ' A top-level stage row sets iZ for the placeholder check on the following
                    ' row.
                    dtst2.Rows.Add(G_ST2, POSINFO, stoz)
                    iZ = 1

                ElseIf G_POS = "" And G_IND <> "" Then
                    ' Rows that carry only an index land in st2, keyed by G_IND rather than by a
                    ' stage number.
                    dtst2.Rows.Add(G_IND, String.Concat(G_IND, " ", POSINFO), stoz)
                End If

                'erste Leistungsposition merken
                If LEPO = "" And iBSBool(dtKABPOS.Rows(i1)("KZ_STUFE")) = False Then
                    LEPO = iBSStr(dtKABPOS.Rows(i1)("OZ"))
                End If

            Next i1

            ANZ_OZ.Value = ID_ST.ToString("####0")
            ANZ_HT.Value = ID_HT.ToString("####0")
            Call iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Refresh()

            'Relation erstellen 

            'Spalten, die die Relation definieren, erstellen 
            dtc1 = {dtst2.Columns("S2")}
            dtc2 = {dtst1.Columns("S2")}

            'Relation erzeugen 
            dcr = New DataRelation("S2_S1", dtc1, dtc2)

            ' This relation puts a unique constraint on st2.S2 and requires every st1.S2 to exist
            ' in st2; any violation throws into the Catch.
            a.Relations.Add(dcr)

            ' The second relation matches on both columns, so st1 must be unique on S2 and S1
            ' together. Each position needs an st1 row with the same pair, which the placeholder
            ' rows supply when a level was skipped.
            dtc1 = {dtst1.Columns("S2"), dtst1.Columns("S1")}
            dtc2 = {dtTabPos.Columns("S2"), dtTabPos.Columns("S1")}

            dcr = New DataRelation("S1_S0", dtc1, dtc2)

            a.Relations.Add(dcr)

            OZANZ.DataSource = a
            DS_OZANZ = a

            ' The DataView wraps the newly built dtPOS and replaces whatever view FIANZ showed
            ' before.
            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS


            'referenz aufbereiten
            If PROJEKT_NR = PROJEKT_REF Then

                ' As in L_OZ_TREE1, the reference shares the same table and DataSet objects.
                dtKABPOS_REF = dtKABPOS

                ROANZ.DataSource = a

            End If

        Catch ex As Exception

            ASKText = ""
            PutItemID(ASKText, "T0", String.Concat("Die OZ Struktur des Projektes ist fehlerhaft [OZ Maske='", OZMaske, "']! Es wird eine Liste erzeugt!"))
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

            ' The message matches L_OZ_TREE1 except for the BI item, which is "W" here and "?"
            ' there.
            PutItemID(ASKText, "BI", "W")

            'dollerstatus
            '0 = Mitteilung starten
            '1 = abfrage starten
            '2 = aufruf modal bleibt
            '3 = bearbeiten letzter Befehl

            DollarStatus = 0
            ASK()

            ' Same follow-up as L_OZ_TREE1: status 2 clicks tsm_KABOZ111, and any other value runs
            ' the list fallback.
            If DollarStatus = 2 Then
                tsm_KABOZ111.PerformClick()
            Else
                P_TREE = False
                L_OZ_LIST()
            End If

        Finally

        End Try

    End Sub


#End Region

End Class
