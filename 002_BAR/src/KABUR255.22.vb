' Fills the OZANZ grid with a tree of heading levels and positions read from dtKABPOS, and handles
' the grid's keyboard, click, row-activation and sort events. L_OZ_TREE3 and L_OZ_TREE4 differ
' only in depth, with three or four heading levels above the positions. Each splits every OZ
' through KAS113.KAS113_LSHIFT into the shared BAR_Global fields and files the row into the table
' of its deepest filled level. It then links the tables with DataRelations and binds the DataSet
' to the grid, falling back to L_OZ_LIST on any exception. The row-activation handler uses the
' same split to copy the active row's parts into the st*_akt, pos_akt and ind_akt fields, so
' BAR_Global always holds the last OZ split by whichever path ran.
Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " OZ_TREE3 "
    ''' <summary>
    ''' Builds the three-level tree from tables st3, st2, st1 and pos. Every child table repeats all
    ''' of its ancestors' key columns (S3, then S2, then S1), so each level can be joined to its
    ''' parent by a composite key. TX holds the display text, OZ holds the full source number, and
    ''' pos adds S0 for the position number.
    ''' </summary>
    Private Sub L_OZ_TREE3()
        'Mitte: TEXTSTUFEN werden als ROWS SPLITs unterhalb der SG eingetragen;  POS als ROWS in Level 3 (unterster Level)
        Try
            Dim DS As New DataSet
            Dim DT_st3 As New DataTable
            DT_st3.TableName = "st3"
            DT_st3.Columns.Add("S3", GetType(String))
            DT_st3.Columns.Add("TX", GetType(String))
            DT_st3.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DT_st3)
            Dim DT_st2 As New DataTable
            DT_st2.TableName = "st2"
            DT_st2.Columns.Add("S3", GetType(String))
            DT_st2.Columns.Add("S2", GetType(String))
            DT_st2.Columns.Add("TX", GetType(String))
            DT_st2.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DT_st2)
            Dim DT_st1 As New DataTable
            DT_st1.TableName = "st1"
            DT_st1.Columns.Add("S3", GetType(String))
            DT_st1.Columns.Add("S2", GetType(String))
            DT_st1.Columns.Add("S1", GetType(String))
            DT_st1.Columns.Add("TX", GetType(String))
            DT_st1.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DT_st1)
            Dim DT_pos As New DataTable
            DT_pos.TableName = "pos"
            DT_pos.Columns.Add("S3", GetType(String))
            DT_pos.Columns.Add("S2", GetType(String))
            DT_pos.Columns.Add("S1", GetType(String))
            DT_pos.Columns.Add("S0", GetType(String))
            DT_pos.Columns.Add("TX", GetType(String))
            DT_pos.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DT_pos)
            '**
            Dim MERK As Integer = 0
            Dim PBaufruf As Integer
            Dim OZ_G As String
            Dim Text_G As String
            Dim OZT_G As String
            For I As Integer = 0 To Me.dtKABPOS.Rows.Count - 1
                'PBaufruf Start
                '****************
                If Me.dtKABPOS.Rows.Count < 100 Then
                    PBaufruf = I Mod 10
                Else
                    If Me.dtKABPOS.Rows.Count < 500 Then
                        PBaufruf = I Mod 50
                    Else
                        If Me.dtKABPOS.Rows.Count < 1000 Then
                            PBaufruf = I Mod 100
                        Else
                            If Me.dtKABPOS.Rows.Count < 2000 Then
                                PBaufruf = I Mod 200
                            Else
                                If Me.dtKABPOS.Rows.Count < 3000 Then
                                    PBaufruf = I Mod 300
                                Else
                                    If Me.dtKABPOS.Rows.Count < 4000 Then
                                        PBaufruf = I Mod 400
                                    Else
                                        If Me.dtKABPOS.Rows.Count < 5000 Then
                                            PBaufruf = I Mod 500
                                        Else
                                            PBaufruf = I Mod 1000
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' Each step also updates the status text and refreshes the form, so progress shows
                ' while the loop is still running.
                If PBaufruf = 0 And I > 0 Then
                    Me.UPB.PerformStep()
                    Me.iBS_SetStatusText("Einlesen der Positionen ['" & I & "' von'" & Me.dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If
                'PBaufruf Ende
                '****************
                OZ_G = GL.GLModule.iBSStr(Me.dtKABPOS.Rows(I).Item("OZ"))
                Text_G = GL.GLModule.iBSStr(Me.dtKABPOS.Rows(I).Item("TEXT"))
                'LSHIFT: ozst aufsplitten
                KAS113.KAS113_LSHIFT(OZ_G, BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND, BAR_Global.G_DROZ)
                ' The display text is G_DROZ, a space, then the row's TEXT. It goes into TX of
                ' whichever table the row lands in.
                OZT_G = BAR_Global.G_DROZ & " " & Text_G
                ' The deepest non-empty part picks the table: a position goes to pos, otherwise
                ' the row goes to the first filled level among G_ST1, G_ST2 and G_ST3. A row with
                ' all of these empty is added nowhere and leaves MERK unchanged.
                If BAR_Global.G_POS <> "" Then 'position mit ind mit FEHLSTUFEN-Überprüfung
                    ' If the position directly follows an st3 heading, placeholder st2 and st1
                    ' rows are built from this row's keys, with TX set to the dotted keys and OZ
                    ' set to "Fehlstufe". Example: with G_ST3 "01", G_ST2 "02" and G_ST1 "03", st2
                    ' gets ("01","02","01.02","Fehlstufe") and st1 gets
                    ' ("01","02","03","01.02.03","Fehlstufe"). Without them, the relations added
                    ' after the loop would find no parent for this position.
                    If MERK = 2 Then
                        DT_st2.Rows.Add(BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST3 & "." & BAR_Global.G_ST2, "Fehlstufe")
                        DT_st1.Rows.Add(BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_ST3 & "." & BAR_Global.G_ST2 & "." & BAR_Global.G_ST1, "Fehlstufe")
                    End If
                    If MERK = 1 Then
                        DT_st1.Rows.Add(BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_ST3 & "." & BAR_Global.G_ST2 & "." & BAR_Global.G_ST1, "Fehlstufe")
                    End If
                    ' In Visual Basic, a string compared with = to Nothing also matches the empty
                    ' string, so an empty G_IND counts as no index. Otherwise S0 becomes POS and
                    ' IND joined by an underscore, e.g. "0010_A".
                    If BAR_Global.G_IND = Nothing Then
                        DT_pos.Rows.Add(BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, OZT_G, OZ_G) 'ozt gehoert in Level1
                    Else 'ind anhaengen wenn current ausgabe/umbau
                        DT_pos.Rows.Add(BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS & "_" & BAR_Global.G_IND, OZT_G, OZ_G) 'ozt gehoert in Level1
                    End If
                    ' Resetting MERK means later positions under the same headings add no further
                    ' placeholders.
                    MERK = 0
                ElseIf BAR_Global.G_ST1 <> "" Then 'textstufe st1 mit FEHLSTUFEN-Überprüfung
                    ' An st1 heading directly after an st3 heading needs only the missing st2
                    ' placeholder, built the same way as for positions.
                    If MERK = 2 Then
                        DT_st2.Rows.Add(BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST3 & "." & BAR_Global.G_ST2, "Fehlstufe")
                    End If
                    DT_st1.Rows.Add(BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, OZT_G, OZ_G)
                    MERK = 0
                ElseIf BAR_Global.G_ST2 <> "" Then 'textstufe st2
                    DT_st2.Rows.Add(BAR_Global.G_ST3, BAR_Global.G_ST2, OZT_G, OZ_G)
                    MERK = 1
                ElseIf BAR_Global.G_ST3 <> "" Then 'textstufe st3
                    DT_st3.Rows.Add(BAR_Global.G_ST3, OZT_G, OZ_G)
                    MERK = 2
                End If
                'LEPO/Erstpos ermitteln
                If LEPO = "" And GL.GLModule.iBSBool(Me.dtKABPOS.Rows(I).Item("KZ_STUFE")) = False Then
                    LEPO = GL.GLModule.iBSStr(Me.dtKABPOS.Rows(I).Item("OZ"))
                End If
            Next I
            Me.iBS_SetStatusText("Positionen aufbereiten aktiv...")
            '*************************************************************
            Dim pc1(0) As DataColumn
            pc1(0) = DS.Tables("st3").Columns("S3")
            Dim cc1(0) As DataColumn
            cc1(0) = DS.Tables("st2").Columns("S3")
            Dim dr1 As New DataRelation("S3_S2", pc1, cc1)
            DS.Relations.Add(dr1)
            '****
            Dim pc2(1) As DataColumn
            pc2(0) = DS.Tables("st2").Columns("S3")
            pc2(1) = DS.Tables("st2").Columns("S2")
            Dim cc2(1) As DataColumn
            cc2(0) = DS.Tables("st1").Columns("S3")
            cc2(1) = DS.Tables("st1").Columns("S2")
            Dim dr2 As New DataRelation("S2_S1", pc2, cc2)
            DS.Relations.Add(dr2)
            '*****
            Dim pc3(2) As DataColumn
            pc3(0) = DS.Tables("st1").Columns("S3")
            pc3(1) = DS.Tables("st1").Columns("S2")
            pc3(2) = DS.Tables("st1").Columns("S1")
            Dim cc3(2) As DataColumn
            cc3(0) = DS.Tables("pos").Columns("S3")
            cc3(1) = DS.Tables("pos").Columns("S2")
            cc3(2) = DS.Tables("pos").Columns("S1")
            Dim dr3 As New DataRelation("S1_S0", pc3, cc3)
            DS.Relations.Add(dr3)
            '****
            Me.OZANZ.DataSource = DS
        Catch ex As Exception
            ' Any exception while building or relating the tables, including a constraint failure
            ' from the relations above, replaces the tree with L_OZ_LIST. The partly built DataSet
            ' is dropped.
            L_OZ_LIST()
        Finally
        End Try
    End Sub
#End Region
#Region " OZ_TREE4 "
    ''' <summary>
    ''' Same scheme as L_OZ_TREE3 with one more level: tables st4, st3, st2, st1 and pos, each child
    ''' carrying S4 and every key down to its parent, linked by four relations.
    ''' </summary>
    Private Sub L_OZ_TREE4()
        'Mitte: TEXTSTUFEN werden als ROWS SPLITs unterhalb der SG eingetragen;  POS als ROWS in Level 3 (unterster Level)
        Try
            Dim DS As New DataSet
            Dim DT_st4 As New DataTable
            DT_st4.TableName = "st4"
            DT_st4.Columns.Add("S4", GetType(String))
            DT_st4.Columns.Add("TX", GetType(String))
            DT_st4.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DT_st4)
            Dim DT_st3 As New DataTable
            DT_st3.TableName = "st3"
            DT_st3.Columns.Add("S4", GetType(String))
            DT_st3.Columns.Add("S3", GetType(String))
            DT_st3.Columns.Add("TX", GetType(String))
            DT_st3.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DT_st3)
            Dim DT_st2 As New DataTable
            DT_st2.TableName = "st2"
            DT_st2.Columns.Add("S4", GetType(String))
            DT_st2.Columns.Add("S3", GetType(String))
            DT_st2.Columns.Add("S2", GetType(String))
            DT_st2.Columns.Add("TX", GetType(String))
            DT_st2.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DT_st2)
            Dim DT_st1 As New DataTable
            DT_st1.TableName = "st1"
            DT_st1.Columns.Add("S4", GetType(String))
            DT_st1.Columns.Add("S3", GetType(String))
            DT_st1.Columns.Add("S2", GetType(String))
            DT_st1.Columns.Add("S1", GetType(String))
            DT_st1.Columns.Add("TX", GetType(String))
            DT_st1.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DT_st1)
            Dim DT_pos As New DataTable
            DT_pos.TableName = "pos"
            DT_pos.Columns.Add("S4", GetType(String))
            DT_pos.Columns.Add("S3", GetType(String))
            DT_pos.Columns.Add("S2", GetType(String))
            DT_pos.Columns.Add("S1", GetType(String))
            DT_pos.Columns.Add("S0", GetType(String))
            DT_pos.Columns.Add("TX", GetType(String))
            DT_pos.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DT_pos)
            '**
            Dim MERK As Integer = 0
            Dim PBaufruf As Integer
            Dim OZ_G As String
            Dim Text_G As String
            Dim OZT_G As String
            For I As Integer = 0 To Me.dtKABPOS.Rows.Count - 1
                'PBaufruf Start
                '****************
                If Me.dtKABPOS.Rows.Count < 100 Then
                    PBaufruf = I Mod 10
                Else
                    If Me.dtKABPOS.Rows.Count < 500 Then
                        PBaufruf = I Mod 50
                    Else
                        If Me.dtKABPOS.Rows.Count < 1000 Then
                            PBaufruf = I Mod 100
                        Else
                            If Me.dtKABPOS.Rows.Count < 2000 Then
                                PBaufruf = I Mod 200
                            Else
                                If Me.dtKABPOS.Rows.Count < 3000 Then
                                    PBaufruf = I Mod 300
                                Else
                                    If Me.dtKABPOS.Rows.Count < 4000 Then
                                        PBaufruf = I Mod 400
                                    Else
                                        If Me.dtKABPOS.Rows.Count < 5000 Then
                                            PBaufruf = I Mod 500
                                        Else
                                            PBaufruf = I Mod 1000
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                If PBaufruf = 0 And I > 0 Then
                    Me.UPB.PerformStep()
                    Me.iBS_SetStatusText("Einlesen der Positionen ['" & I & "' von'" & Me.dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If
                'PBaufruf Ende
                '****************
                OZ_G = GL.GLModule.iBSStr(Me.dtKABPOS.Rows(I).Item("OZ"))
                Text_G = GL.GLModule.iBSStr(Me.dtKABPOS.Rows(I).Item("TEXT"))
                'LSHIFT: ozst aufsplitten
                KAS113.KAS113_LSHIFT(OZ_G, BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND, BAR_Global.G_DROZ)
                OZT_G = BAR_Global.G_DROZ & " " & Text_G
                If BAR_Global.G_POS <> "" Then 'position mit ind mit FEHLSTUFEN-Überprüfung
                    If MERK = 3 Then
                        DT_st3.Rows.Add(BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST4 & "." & BAR_Global.G_ST3, "Fehlstufe")
                        DT_st2.Rows.Add(BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST4 & "." & BAR_Global.G_ST3 & "." & BAR_Global.G_ST2, "Fehlstufe")
                        DT_st1.Rows.Add(BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_ST4 & "." & BAR_Global.G_ST3 & "." & BAR_Global.G_ST2 & "." & BAR_Global.G_ST1, "Fehlstufe")
                    End If
                    If MERK = 2 Then
                        DT_st2.Rows.Add(BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST4 & "." & BAR_Global.G_ST3 & "." & BAR_Global.G_ST2, "Fehlstufe")
                        DT_st1.Rows.Add(BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_ST4 & "." & BAR_Global.G_ST3 & "." & BAR_Global.G_ST2 & "." & BAR_Global.G_ST1, "Fehlstufe")
                    End If
                    If MERK = 1 Then
                        DT_st1.Rows.Add(BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_ST4 & "." & BAR_Global.G_ST3 & "." & BAR_Global.G_ST2 & "." & BAR_Global.G_ST1, "Fehlstufe")
                    End If
                    If BAR_Global.G_IND = Nothing Then
                        DT_pos.Rows.Add(BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, OZT_G, OZ_G) 'ozt gehoert in Level1
                    Else 'ind anhaengen wenn current ausgabe/umbau
                        DT_pos.Rows.Add(BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS & "_" & BAR_Global.G_IND, OZT_G, OZ_G) 'ozt gehoert in Level1
                    End If
                    MERK = 0
                ElseIf BAR_Global.G_ST1 <> "" Then 'textstufe st1 mit FEHLSTUFEN-Überprüfung
                    ' A skipped st2 is filled here; after an st4 heading (MERK 3) st3 and st2
                    ' placeholders are added.
                    If MERK = 3 Then
                        DT_st3.Rows.Add(BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST4 & "." & BAR_Global.G_ST3, "Fehlstufe")
                        DT_st2.Rows.Add(BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST4 & "." & BAR_Global.G_ST3 & "." & BAR_Global.G_ST2, "Fehlstufe")
                    End If
                    If MERK = 2 Then
                        DT_st2.Rows.Add(BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST4 & "." & BAR_Global.G_ST3 & "." & BAR_Global.G_ST2, "Fehlstufe")
                    End If
                    DT_st1.Rows.Add(BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, OZT_G, OZ_G)
                    MERK = 0
                ElseIf BAR_Global.G_ST2 <> "" Then 'textstufe st2
                    ' An st2 heading directly after an st4 heading needs an st3 placeholder so the
                    ' S3_S2 relation finds a parent. L_OZ_TREE3 has no matching check at this
                    ' level.
                    If MERK = 3 Then
                        DT_st3.Rows.Add(BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST4 & "." & BAR_Global.G_ST3, "Fehlstufe")
                    End If
                    DT_st2.Rows.Add(BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, OZT_G, OZ_G)
                    MERK = 1
                ElseIf BAR_Global.G_ST3 <> "" Then 'textstufe st3
                    DT_st3.Rows.Add(BAR_Global.G_ST4, BAR_Global.G_ST3, OZT_G, OZ_G)
                    MERK = 2
                ElseIf BAR_Global.G_ST4 <> "" Then 'textstufe st4
                    DT_st4.Rows.Add(BAR_Global.G_ST4, OZT_G, OZ_G)
                    MERK = 3
                End If
                'LEPO/Erstpos ermitteln
                If LEPO = "" And GL.GLModule.iBSBool(Me.dtKABPOS.Rows(I).Item("KZ_STUFE")) = False Then
                    LEPO = GL.GLModule.iBSStr(Me.dtKABPOS.Rows(I).Item("OZ"))
                End If
            Next I
            Me.iBS_SetStatusText("Positionen aufbereiten aktiv...")
            '*************************************************************
            Dim pc1(0) As DataColumn
            pc1(0) = DS.Tables("st4").Columns("S4")
            Dim cc1(0) As DataColumn
            cc1(0) = DS.Tables("st3").Columns("S4")
            Dim dr1 As New DataRelation("S4_S3", pc1, cc1)
            DS.Relations.Add(dr1)
            '****
            Dim pc2(1) As DataColumn
            pc2(0) = DS.Tables("st3").Columns("S4")
            pc2(1) = DS.Tables("st3").Columns("S3")
            Dim cc2(1) As DataColumn
            cc2(0) = DS.Tables("st2").Columns("S4")
            cc2(1) = DS.Tables("st2").Columns("S3")
            Dim dr2 As New DataRelation("S3_S2", pc2, cc2)
            DS.Relations.Add(dr2)
            '****
            Dim pc3(2) As DataColumn
            pc3(0) = DS.Tables("st2").Columns("S4")
            pc3(1) = DS.Tables("st2").Columns("S3")
            pc3(2) = DS.Tables("st2").Columns("S2")
            Dim cc3(2) As DataColumn
            cc3(0) = DS.Tables("st1").Columns("S4")
            cc3(1) = DS.Tables("st1").Columns("S3")
            cc3(2) = DS.Tables("st1").Columns("S2")
            Dim dr3 As New DataRelation("S2_S1", pc3, cc3)
            DS.Relations.Add(dr3)
            '*****
            Dim pc4(3) As DataColumn
            pc4(0) = DS.Tables("st1").Columns("S4")
            pc4(1) = DS.Tables("st1").Columns("S3")
            pc4(2) = DS.Tables("st1").Columns("S2")
            pc4(3) = DS.Tables("st1").Columns("S1")
            Dim cc4(3) As DataColumn
            cc4(0) = DS.Tables("pos").Columns("S4")
            cc4(1) = DS.Tables("pos").Columns("S3")
            cc4(2) = DS.Tables("pos").Columns("S2")
            cc4(3) = DS.Tables("pos").Columns("S1")
            Dim dr4 As New DataRelation("S1_S0", pc4, cc4)
            DS.Relations.Add(dr4)
            '****
            Me.OZANZ.DataSource = DS
        Catch ex As Exception
            ' As in L_OZ_TREE3, any failure replaces the tree with L_OZ_LIST.
            L_OZ_LIST()
        Finally
        End Try
    End Sub
#End Region
#Region " OZANZ_KeyDown "
    ''' <summary>
    ''' Only Enter and Space are handled; other keys pass on untouched. Both run grid action 1 and
    ''' set Handled, so the key counts as consumed.
    ''' </summary>
    Private Sub OZANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Enter 'startet die zeilenbezogene aktation
                Me.OZANZ.PerformAction(CType(1, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
                e.Handled = True
            Case Keys.Space 'Kzmark
                ' Space does nothing when no row is active; otherwise it flips MARK. MARK is
                ' compared with True as an object, so any value that is not True is set to True.
                If Me.OZANZ.ActiveRow Is Nothing Then Exit Sub
                If Me.OZANZ.ActiveRow.Cells("MARK").Value = True Then
                    Me.OZANZ.ActiveRow.Cells("MARK").Value = False
                Else
                    Me.OZANZ.ActiveRow.Cells("MARK").Value = True
                End If
                Me.OZANZ.PerformAction(CType(1, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
                e.Handled = True
        End Select
    End Sub
#End Region
#Region " OZANZ_ClickCell "
    ''' <summary>
    ''' A click on any cell flips MARK of the active row and keeps the row's Selected state in step
    ''' with it. Any exception, such as when no row is active, is swallowed.
    ''' </summary>
    Private Sub OZANZ_ClickCell(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles OZANZ.ClickCell
        Try
            If Me.OZANZ.ActiveRow.Cells("MARK").Value = True Then
                Me.OZANZ.ActiveRow.Cells("MARK").Value = False
                Me.OZANZ.ActiveRow.Selected = False
            Else
                Me.OZANZ.ActiveRow.Cells("MARK").Value = True
                Me.OZANZ.ActiveRow.Selected = True
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Every click on the grid runs grid action 30; ClickCell above handles MARK separately.
    ''' </summary>
    Private Sub OZANZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.Click
        Me.OZANZ.PerformAction(CType(30, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
    End Sub
    ''' <summary>
    ''' Tracks the number parts of the active row in the st5_akt to ind_akt fields. Nothing happens
    ''' while StartMerker is set or when no row is active, and a failure to read the OZ cell leaves
    ''' the fields unchanged.
    ''' </summary>
    Private Sub OZANZ_AfterRowActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OZANZ.AfterRowActivate
        Dim lep_akt As String = ""
        If StartMerker Then Exit Sub 'beim Start soll nicht positioniert werden
        If Me.OZANZ.ActiveRow Is Nothing Then Exit Sub
        Try
            lep_akt = Me.OZANZ.ActiveRow.Cells("OZ").Value
        Catch ex As Exception
            Exit Sub
        End Try
        'OZST aufsplitten
        KAS113.KAS113_LSHIFT(lep_akt, BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND, BAR_Global.G_DROZ)
        st5_akt = BAR_Global.G_ST5
        st4_akt = BAR_Global.G_ST4
        st3_akt = BAR_Global.G_ST3
        st2_akt = BAR_Global.G_ST2
        st1_akt = BAR_Global.G_ST1
        pos_akt = BAR_Global.G_POS
        ind_akt = BAR_Global.G_IND
    End Sub
    ''' <summary>
    ''' Only the root band is handled. When the first sorted column is MARK, the MARK of every root
    ''' row is flipped; the sort itself is not cancelled, and rows in child bands are not touched.
    ''' </summary>
    Private Sub OZANZ_BeforeSortChange(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles OZANZ.BeforeSortChange
        Try
            If e.Band.Index > 0 Then Exit Sub
            Dim myUltraGrid As Infragistics.Win.UltraWinGrid.UltraGrid = DirectCast(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
            If e.SortedColumns.Count > 0 Then
                Dim msg As String = ""
                If e.SortedColumns(0).Key.ToUpper = "MARK" Then
                    For Each rw As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.OZANZ.Rows
                        If rw.Cells("MARK").Value = True Then
                            rw.Cells("MARK").Value = False
                        Else
                            rw.Cells("MARK").Value = True
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' Errors are handed to GL.Fehlermeldung together with a new StackTrace and the
            ' exception; the created object is not kept.
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

End Class
