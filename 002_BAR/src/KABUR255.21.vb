' Loads the position lines of one company and project from KABPOS and shows them in the OZANZ
' grid, either as a flat list or as a DataSet of related level tables that the grid nests.
' L_OZ_TREE chooses the path: it builds the list unless P_TRE is set, and otherwise picks a tree
' builder from the G_OZST values. Each path first calls L_OZ_LESEN, which replaces dtKABPOS. Each
' builder then splits every OZ through KAS113_LSHIFT into the shared G_ fields before reading
' them. L_OZ_LIST sets P_TRE to False, and both tree builders fall back to it on any exception, so
' after such a fallback later calls stay on the list.
Imports iBSWindowsControls2
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Data.Odbc
Imports System.Resources
Imports GL

Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Feldvariablen"

#End Region

    ''' <summary>
    ''' Replaces dtKABPOS with a fresh read of this company's and project's KABPOS rows, ordered by
    ''' OZ, while the grid is hidden. On a failed read the exception is logged through Fehlermeldung
    ''' and the method returns before L_PB_ANZ; callers still go on to loop over dtKABPOS
    ''' afterwards.
    ''' </summary>
    Private Sub L_OZ_LESEN()

        OZANZ.Hide()
        Cursor.Current = Cursors.WaitCursor

        Using cmd As New Odbc.OdbcCommand
            cmd.Parameters.Clear()
            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ' OZ is bound as Char, so OZ > ? is a character comparison against this fixed
                ' literal; ORDER BY OZ gives the row order the builders rely on, with headings
                ' read before the positions under them.
                cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                cmd.CommandType = System.Data.CommandType.Text
                daKABPOS.SelectCommand = cmd
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim log As New Fehlermeldung(st, ex)
                Return
            End Try
        End Using

        ' Passes "EIN" and the row count to L_PB_ANZ before the loops that call UPB.PerformStep;
        ' the list and tree paths later pass "AUS" and 0.
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

    End Sub

    ''' <summary>
    ''' Builds the flat list in the form-level dtPOS, one row per KABPOS entry that has a position
    ''' part and no KZ_STUFE flag, then binds it to OZANZ and fills the VON and BIS range fields.
    ''' </summary>
    Private Sub L_OZ_LIST()

        L_OZ_LESEN()
        Cursor.Current = Cursors.WaitCursor

        ' Rebuilt on every call, so the grid never shows rows from an earlier load.
        dtPOS = New DataTable("POS")
        dtPOS.Columns.Add("MARK", GetType(Boolean))
        dtPOS.Columns.Add("DROZ", GetType(String))
        dtPOS.Columns.Add("LVM_", GetType(String))
        dtPOS.Columns.Add("DIM_", GetType(String))
        dtPOS.Columns.Add("KURZ", GetType(String))
        dtPOS.Columns.Add("NEP_", GetType(String))
        dtPOS.Columns.Add("PART", GetType(String))
        dtPOS.Columns.Add("OZ__", GetType(String))

        Dim I As Int32 = 0
        Dim ist_NEP As Boolean = False

        For i1 = 0 To dtKABPOS.Rows.Count - 1

            ' The step interval grows with the row count so the bar and status text update a
            ' bounded number of times: under 100 rows every 10th row, then every 50th, 100th and
            ' so on, up to every 1000th from 5000 rows. For 250 rows, steps fall at rows 50, 100,
            ' 150 and 200.
            If dtKABPOS.Rows.Count < 100 Then
                I = (i1 Mod 10)
            ElseIf dtKABPOS.Rows.Count < 500 Then
                I = (i1 Mod 50)
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                I = (i1 Mod 100)
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                I = (i1 Mod 200)
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                I = (i1 Mod 300)
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                I = (i1 Mod 400)
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                I = (i1 Mod 500)
            Else
                I = (i1 Mod 1000)
            End If

            If I = 0 And i1 > 0 Then
                UPB.PerformStep()
                Me.iBS_SetStatusText("Einlesen der Positionen ['" & CStr(i1) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                Me.Refresh()
            End If

            ' The loop reads G_POS, G_ST1 to G_ST5, G_IND and G_DROZ after this call as the parts
            ' of this row's OZ.
            KAS113_LSHIFT(CStr(dtKABPOS.Rows(i1)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ' Heading rows, meaning those with no position part or with KZ_STUFE set, get no list
            ' row.
            If G_POS = "" Or iBSBool(dtKABPOS.Rows(i1)("KZ_STUFE")) = True Then Continue For

            drPOS = dtPOS.NewRow
            ' Only the first kept row fills the VON fields, and only while POS_VON is empty; a
            ' value already in POS_VON leaves all of them unchanged.
            If G_POS <> "" And POS_VON.Value = "" Then
                ST5_VON.Value = G_ST5
                ST4_VON.Value = G_ST4
                ST3_VON.Value = G_ST3
                ST2_VON.Value = G_ST2
                ST1_VON.Value = G_ST1
                POS_VON.Value = G_POS
            End If


            drPOS("MARK") = False
            drPOS("DROZ") = G_DROZ
            drPOS("KURZ") = iBSStr(dtKABPOS.Rows(i1)("TEXT")).Trim
            ' Formats with the current culture: 1234.5 becomes 1,234.500 under an English culture,
            ' and zero becomes 0.000 because of the 0 placeholders.
            drPOS("LVM_") = iBSDec(dtKABPOS.Rows(i1)("LV_MENGE")).ToString("###,###,##0.000")
            drPOS("DIM_") = iBSStr(dtKABPOS.Rows(i1)("DIM")).Trim
            drPOS("OZ__") = iBSStr(dtKABPOS.Rows(i1)("OZ"))

            ' Reset for every row because L_LESE_PA only ever sets this flag to True.
            ist_NEP = False
            ' "N" or the numeric code 1 count as a normal position with no KABPOA lookup.
            If iBSStr(dtKABPOS.Rows(i1)("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(i1)("POSART")) = 1 Then
                drPOS("PART") = "Normalposition"
            Else
                ' The label is read from dtKABPOA, which L_LESE_PA replaces, rather than from its
                ' name argument, so BEZEICHNUNG is shown even when DRUCKBEZ is off; only the NEP
                ' flag is taken back.
                L_LESE_PA(iBSStr(dtKABPOS.Rows(i1)("POSART")).Trim, "", ist_NEP)
                If dtKABPOA.Rows.Count > 0 Then
                    drPOS("PART") = iBSStr(dtKABPOA.Rows(0)("BEZEICHNUNG")).Trim
                Else
                    drPOS("PART") = ""
                End If
            End If

            If ist_NEP Then
                drPOS("NEP_") = "***NEP"
            Else
                drPOS("NEP_") = ""
            End If

            dtPOS.Rows.Add(drPOS)

        Next

        ' With P_TRE False, later calls to L_OZ_TREE take the list path until P_TRE is True again.
        P_TRE = False

        OZANZ.DataSource = dtPOS
        Me.iBS_SetStatusText("Fertig")
        Me.Refresh()
        OZANZ.Focus()

        ' Reuses the shared G_ fields to split LetzteOZ and fill the BIS range fields, which
        ' overwrites the values left from the last row of the loop.
        KAS113_LSHIFT(LetzteOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        Cursor.Current = Cursors.Arrow

        L_PB_ANZ("AUS", 0)
    End Sub

    ''' <summary>
    ''' Looks up a position type in KABPOA by number or by short code, binding the same input both
    ''' as an integer and as text, and uses only the first matching row. NEP, NURTEXT and FIKTIV
    ''' each set _nep. ENTFAELLT sets it only when DRUCKBEZ is set, because the DRUCKBEZ check
    ''' returns first, and only then does _pabez get the trimmed BEZEICHNUNG. _nep is never reset to
    ''' False here, so the caller must initialize it. With no match, _pabez stays empty and _nep is
    ''' unchanged; errors are logged and swallowed.
    ''' </summary>
    Private Sub L_LESE_PA(ByVal _part As String, ByRef _pabez As String, ByRef _nep As Boolean)
        _pabez = ""

        Using cmd As New Odbc.OdbcCommand
            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(_part)
                cmd.Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _part
                cmd.CommandType = System.Data.CommandType.Text
                daKABPOA.SelectCommand = cmd
                dtKABPOA = New DataTable
                daKABPOA.Fill(dtKABPOA)
                If dtKABPOA.Rows.Count = 0 Then Return

                If iBSBool(dtKABPOA.Rows(0)("NEP")) Then _nep = True
                If iBSBool(dtKABPOA.Rows(0)("NURTEXT")) Then _nep = True
                If iBSBool(dtKABPOA.Rows(0)("FIKTIV")) Then _nep = True
                If iBSBool(dtKABPOA.Rows(0)("DRUCKBEZ")) = False Then Return
                If iBSBool(dtKABPOA.Rows(0)("ENTFAELLT")) Then _nep = True
                _pabez = iBSStr(dtKABPOA.Rows(0)("BEZEICHNUNG")).Trim


            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim log As New Fehlermeldung(st, ex)
            End Try

        End Using

    End Sub

    ''' <summary>
    ''' With P_TRE False this builds the list directly; otherwise it reloads dtKABPOS and picks a
    ''' builder from the G_OZST values, checked from level 5 down.
    ''' </summary>
    Private Sub L_OZ_TREE()

        If P_TRE = False Then
            'Table
            L_OZ_LIST()
            'Table
            Exit Sub
        End If

        'Tree
        L_OZ_LESEN()
        ' L_OZ_LESEN does not call KAS113_LSHIFT, so these G_OZST values are the ones left by the
        ' most recent split made before this call.
        If G_OZST5 > 0 Then
            ' Five levels are not built as a tree: only T0 and B0 get text for ASK, and the list
            ' is then built, which reads dtKABPOS again.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die OZ Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            L_OZ_LIST()
            Exit Sub
        End If

        ' The deepest filled level wins; with no levels at all the list is used.
        If G_OZST4 > 0 Then
            L_OZ_TREE4()
        ElseIf G_OZST3 > 0 Then
            L_OZ_TREE3()
        ElseIf G_OZST2 > 0 Then
            L_OZ_TREE2()
        ElseIf G_OZST1 > 0 Then
            L_OZ_TREE1()
        Else
            L_OZ_LIST()
        End If

        L_PB_ANZ("AUS", 0)

    End Sub

    ''' <summary>
    ''' Builds a DataSet for one level: st1 holds level-1 headings keyed by S1, and pos holds
    ''' positions with their S1 parent and S0 key. Relation S1_S0 links the two so OZANZ can nest
    ''' positions under headings, and any exception falls back to L_OZ_LIST.
    ''' </summary>
    Private Sub L_OZ_TREE1()

        Try


            '===========================
            'Dataset anlegen
            '===========================
            Dim ds As New DataSet

            '===========================
            'DataTable "ST1"
            '===========================
            Dim dtST1 As New DataTable
            dtST1.TableName = "st1"
            dtST1.Columns.Add("S1", GetType(String))
            dtST1.Columns.Add("TX", GetType(String))
            dtST1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtST1)

            '===========================
            'DataTable "POS"
            '===========================
            Dim dtPOS As New DataTable
            ' This local dtPOS hides the dtPOS that L_OZ_LIST fills, so that table is not changed
            ' here.
            dtPOS.TableName = "pos"
            dtPOS.Columns.Add("S1", GetType(String))
            dtPOS.Columns.Add("S0", GetType(String))
            dtPOS.Columns.Add("TX", GetType(String))
            dtPOS.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtPOS)

            Dim hf_str As String

            Dim I As Int32
            Dim grplevel As Int32 = 0
            Dim oz As String

            For i1 = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 100 Then
                    I = (i1 Mod 10)
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    I = (i1 Mod 50)
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    I = (i1 Mod 100)
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    I = (i1 Mod 200)
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    I = (i1 Mod 300)
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    I = (i1 Mod 400)
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    I = (i1 Mod 500)
                Else
                    I = (i1 Mod 1000)
                End If

                If I = 0 And i1 > 0 Then
                    UPB.PerformStep()
                    Me.iBS_SetStatusText("Einlesen der Positionen ['" & CStr(i1) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                    Me.Refresh()
                End If

                oz = iBSStr(dtKABPOS.Rows(i1)("OZ"))
                hf_str = iBSStr(dtKABPOS.Rows(i1)("TEXT"))
                Dim oz_txt As String

                KAS113_LSHIFT(oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                oz_txt = G_DROZ & " " & hf_str

                ' Rows with a position part go to pos, rows with only a level-1 part go to st1,
                ' and rows with neither are dropped.
                If G_POS <> "" Then
                    ' For a String, = Nothing is also true for an empty index, so only a non-empty
                    ' G_IND is appended: position 0010 with index A gives S0 0010_A.
                    If G_IND = Nothing Then
                        dtPOS.Rows.Add(G_ST1, G_POS, oz_txt, oz)
                    Else
                        dtPOS.Rows.Add(G_ST1, G_POS & "_" & G_IND, oz_txt, oz)
                    End If
                    grplevel = 0
                ElseIf G_ST1 <> "" Then
                    'Table mit Stufen 1.Ebene
                    dtST1.Rows.Add(G_ST1, oz_txt, oz)
                    grplevel = 0
                End If

                ' LEPO takes the OZ of the first non-heading row, and only while it is empty, so a
                ' value already present is kept.
                If LEPO = "" And iBSBool(dtKABPOS.Rows(i1)("KZ_STUFE")) = False Then
                    LEPO = iBSStr(dtKABPOS.Rows(i1)("OZ"))
                End If

            Next

            Me.iBS_SetStatusText("Positionen aufbereiten aktiv...")

            'Beziehung
            Dim dcST1S1(0) As DataColumn
            dcST1S1(0) = ds.Tables("st1").Columns("S1")
            Dim dcPOS1(0) As DataColumn
            dcPOS1(0) = ds.Tables("pos").Columns("S1")
            ' Adding the relation also creates, by default, a unique constraint on st1.S1 and a
            ' foreign key on pos.S1. A duplicate heading number, or a position whose S1 has no
            ' heading, therefore throws here, and the catch shows the list instead.
            Dim drST1S0 As New DataRelation("S1_S0", dcST1S1, dcPOS1)
            ds.Relations.Add(drST1S0)

            ' Binding the DataSet lets the grid show each st1 row with its related pos rows as
            ' children.
            OZANZ.DataSource = ds

        Catch ex As Exception
            ' L_OZ_LIST reads dtKABPOS again and sets P_TRE False, so later calls to L_OZ_TREE go
            ' straight to the list.
            L_OZ_LIST()
            Exit Sub

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Same scheme with two levels: st2 headings keyed by S2, st1 headings keyed by S2 and S1, and
    ''' positions keyed by S2, S1 and S0, linked by relations S2_S1 and S1_S0.
    ''' </summary>
    Private Sub L_OZ_TREE2()

        Try

            '===========================
            'Dataset anlegen
            '===========================
            Dim ds As New DataSet

            '===========================
            'DataTable "ST2"
            '===========================
            Dim dtST2 As New DataTable
            dtST2.TableName = "st2"
            dtST2.Columns.Add("S2", GetType(String))
            dtST2.Columns.Add("TX", GetType(String))
            dtST2.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtST2)


            '===========================
            'DataTable "ST1"
            '===========================
            Dim dtST1 As New DataTable
            dtST1.TableName = "st1"
            dtST1.Columns.Add("S2", GetType(String))
            dtST1.Columns.Add("S1", GetType(String))
            dtST1.Columns.Add("TX", GetType(String))
            dtST1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtST1)

            '===========================
            'DataTable "POS"
            '===========================
            Dim dtPOS As New DataTable
            dtPOS.TableName = "pos"
            dtPOS.Columns.Add("S2", GetType(String))
            dtPOS.Columns.Add("S1", GetType(String))
            dtPOS.Columns.Add("S0", GetType(String))
            dtPOS.Columns.Add("TX", GetType(String))
            dtPOS.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtPOS)


            '===============================================================

            Dim hf_str As String

            Dim I As Int32
            Dim oz As String

            ' grplevel is 1 only right after a level-2 heading and goes back to 0 after a level-1
            ' heading or a position; it detects positions that sit directly under a level-2
            ' heading.
            Dim grplevel As Int32 = 0

            For i1 = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 100 Then
                    I = (i1 Mod 10)
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    I = (i1 Mod 50)
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    I = (i1 Mod 100)
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    I = (i1 Mod 200)
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    I = (i1 Mod 300)
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    I = (i1 Mod 400)
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    I = (i1 Mod 500)
                Else
                    I = (i1 Mod 1000)
                End If

                If I = 0 And i1 > 0 Then
                    UPB.PerformStep()
                    Me.iBS_SetStatusText("Einlesen der Positionen ['" & CStr(i1) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                    Me.Refresh()
                End If


                oz = iBSStr(dtKABPOS.Rows(i1)("OZ"))
                hf_str = iBSStr(dtKABPOS.Rows(i1)("TEXT"))
                Dim oz_txt As String

                KAS113_LSHIFT(oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                oz_txt = G_DROZ & " " & hf_str

                If G_POS <> "" Then
                    ' Such a position has no level-1 heading to hang under, so a filler st1 row is
                    ' added with TX built from the two numbers and OZ set to Fehlstufe: for G_ST2
                    ' 01 and G_ST1 02 the row is (01, 02, 01.02, Fehlstufe). Only the first
                    ' position after the heading adds it, because grplevel is reset below.
                    If grplevel = 1 Then
                        dtST1.Rows.Add(G_ST2, G_ST1, G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If G_IND = Nothing Then
                        dtPOS.Rows.Add(G_ST2, G_ST1, G_POS, oz_txt, oz)
                    Else
                        dtPOS.Rows.Add(G_ST2, G_ST1, G_POS & "_" & G_IND, oz_txt, oz)
                    End If
                    grplevel = 0
                    'Table mit Stufen 1.Ebene
                ElseIf G_ST1 <> "" Then
                    dtST1.Rows.Add(G_ST2, G_ST1, oz_txt, oz)
                    grplevel = 0
                ElseIf G_ST2 <> "" Then
                    dtST2.Rows.Add(G_ST2, oz_txt, oz)
                    grplevel = 1
                End If


                If LEPO = "" And iBSBool(dtKABPOS.Rows(i1)("KZ_STUFE")) = False Then
                    LEPO = iBSStr(dtKABPOS.Rows(i1)("OZ"))
                End If


            Next

            Me.iBS_SetStatusText("Positionen aufbereiten aktiv...")

            'Beziehung
            Dim dcST2S2(0) As DataColumn
            dcST2S2(0) = ds.Tables("st2").Columns("S2")
            Dim dcST1S2(0) As DataColumn
            dcST1S2(0) = ds.Tables("st1").Columns("S2")
            Dim drST2S1 As New DataRelation("S2_S1", dcST2S2, dcST1S2)
            ds.Relations.Add(drST2S1)

            ' The second relation matches on the pair S2 and S1, so equal level-1 numbers under
            ' different level-2 headings stay separate parents. Its default unique constraint on
            ' that pair, and the foreign key on pos, throw for duplicates or orphans, and the
            ' catch then shows the list.
            Dim dcST1S1(1) As DataColumn
            dcST1S1(0) = ds.Tables("st1").Columns("S2")
            dcST1S1(1) = ds.Tables("st1").Columns("S1")
            Dim dcPOS1(1) As DataColumn
            dcPOS1(0) = ds.Tables("pos").Columns("S2")
            dcPOS1(1) = ds.Tables("pos").Columns("S1")
            Dim drST1S0 As New DataRelation("S1_S0", dcST1S1, dcPOS1)
            ds.Relations.Add(drST1S0)

            OZANZ.DataSource = ds

        Catch ex As Exception
            ' Same fallback as in L_OZ_TREE1: the list is rebuilt from a fresh read and tree mode
            ' is turned off.
            L_OZ_LIST()
            Exit Sub

        Finally

        End Try
    End Sub

End Class
