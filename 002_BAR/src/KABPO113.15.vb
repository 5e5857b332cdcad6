' Loads the positions of a reference project from the KABPOS table over the ODBC connection
' cnnPGMKAIBS and shows them in ROANZ, either as a flat list or as a tree grouped by outline
' level. L_RO_TREE is the entry point. It checks the menu switches and the reference number, reads
' the reference project's level widths from KABPRO into the REF_OZST fields, and loads its
' positions into dtKABPOS_REF. It then hands off to the tree builder for the deepest level in use,
' or to L_RO_LIST, which reads its own rows. Each row's OZ key is split by KAS113_LSHIFT_REF, and
' the callers read the split parts from the shared REF_ fields right after the call.
Imports GL

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Read RO"
    ''' <summary>
    ''' Fills dtKABPOS_REF and binds its default view to ROANZ as a flat list, adding the display
    ''' columns DROZ, KURZ and PRNR to the fetched rows. Errors are reported through Fehlermeldung;
    ''' the first branch then leaves ROANZ bound as before, while the second has already released
    ''' the binding.
    ''' </summary>
    Private Sub L_RO_LIST()
        ' An empty reference number is replaced by the current project number; this changes the
        ' shared field, so later calls to L_RO_TREE no longer stop at its empty-reference check.
        If PROJEKT_REF = "" Then PROJEKT_REF = PROJEKT_NR

        ' The arrow cursor is restored in the Finally block of whichever branch runs, including
        ' the early exit on an empty result.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor            'Mauszeiger verändern

        Dim cmdTMP As New System.Data.Odbc.OdbcCommand
        Dim STMP_OZ As String
        Dim ETMP_OZ As String
        Dim WTMP_OZ As String

        ' With tsm_NAKT checked and StartMerker False, only positions of PROJEKT_NR inside the OZ
        ' range built from G_ST5 to G_ST1 are read; otherwise all positions of PROJEKT_REF after a
        ' fixed key are read.
        If tsm_NAKT.Checked And StartMerker = False Then
            STMP_OZ = ""
            ETMP_OZ = ""
            WTMP_OZ = ""
            ' The lower bound is built with an empty last-but-one argument and the upper bound
            ' with "99999999"; WTMP_OZ is cleared before each call so both calls start from the
            ' same input.
            Call KAS113_RSHIFT(STMP_OZ, WTMP_OZ, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, "", "")
            WTMP_OZ = ""
            Call KAS113_RSHIFT(ETMP_OZ, WTMP_OZ, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, "99999999", "")

            Try
                cmdTMP.Connection = cnnPGMKAIBS
                ' ODBC placeholders are bound by position, not by name, so two parameters may both
                ' be called OZ, but the Add calls must stay in the order FIRMA, PROJEKT, lower OZ,
                ' upper OZ, KZ_STUFE.
                cmdTMP.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND OZ <= ? AND KZ_STUFE = ? ORDER BY OZ"
                cmdTMP.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdTMP.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdTMP.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = STMP_OZ
                cmdTMP.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = ETMP_OZ
                ' Supplies the fifth placeholder, KZ_STUFE, passing False.
                Call DBZugriff.MacheCmdParameterBool(cmdTMP, "KZ_STUFE", False)

                cmdTMP.CommandType = CommandType.Text
                daKABPOS_REF.SelectCommand = cmdTMP
                dtKABPOS_REF = New System.Data.DataTable
                daKABPOS_REF.Fill(dtKABPOS_REF)
                ' With no rows the binding is released and the method returns, so ROANZ shows
                ' no positions.
                If dtKABPOS_REF.Rows.Count = 0 Then
                    ROANZ.DataSource = Nothing                          'Daten Binding lösen
                    Exit Sub
                End If
                ' The display columns are added after Fill, so they start empty and are filled row
                ' by row in the loop below.
                dtKABPOS_REF.Columns.Add("DROZ", GetType(String))
                dtKABPOS_REF.Columns.Add("KURZ", GetType(String))
                dtKABPOS_REF.Columns.Add("PRNR", GetType(String))

                Dim intSNR As Integer = 0
                ' The status interval grows with the row count: with 250 rows CNT Mod 50 is zero
                ' at 50, 100, 150 and 200, giving four updates. Below 50 rows intSNR is always 0,
                ' so every row after the first updates it. Me.Refresh repaints so the text shows
                ' while the loop blocks the UI thread.
                For CNT = 0 To dtKABPOS_REF.Rows.Count - 1
                    If dtKABPOS_REF.Rows.Count < 50 Then
                        intSNR = 0
                    ElseIf dtKABPOS_REF.Rows.Count < 100 Then
                        intSNR = CNT Mod 10
                    ElseIf dtKABPOS_REF.Rows.Count < 500 Then
                        intSNR = CNT Mod 50
                    ElseIf dtKABPOS_REF.Rows.Count < 1000 Then
                        intSNR = CNT Mod 100
                    ElseIf dtKABPOS_REF.Rows.Count < 2000 Then
                        intSNR = CNT Mod 200
                    ElseIf dtKABPOS_REF.Rows.Count < 3000 Then
                        intSNR = CNT Mod 300
                    ElseIf dtKABPOS_REF.Rows.Count < 4000 Then
                        intSNR = CNT Mod 400
                    ElseIf dtKABPOS_REF.Rows.Count < 5000 Then
                        intSNR = CNT Mod 500
                    Else
                        intSNR = CNT Mod 1000
                    End If
                    If intSNR = 0 And CNT > 0 Then
                        MyBase.iBS_SetStatusText("Einlesen der Positionen ['" & CNT & "' von'" & dtKABPOS_REF.Rows.Count & "'] aktiv...")
                        Me.Refresh()
                    End If

                    Dim row As System.Data.DataRow = dtKABPOS_REF.Rows.Item(CNT)
                    Dim intCntRows As Integer = dtKABPOS_REF.Rows.Count


                    Dim strOZ As String = iBSStr(dtKABPOS_REF.Rows(CNT).Item("OZ"))
                    ' The code reads REF_DROZ and REF_POS right after this call as the split form
                    ' of strOZ; the REF_OZST widths passed in are shared fields that L_RO_TREE
                    ' fills from KABPRO.
                    Call KAS113_LSHIFT_REF(strOZ,
                           REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND,
                           REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)
                    row.Item("DROZ") = REF_DROZ
                    ' A row with empty REF_POS shows its text alone. Otherwise quantity and unit
                    ' go in front; for example, quantity 1234.5 with unit m gives "[1,234.500 m] ·
                    ' text", with separators following the current culture. CR LF pairs become
                    ' spaces so KURZ stays on one line.
                    If REF_POS = "" Then
                        row.Item("KURZ") = iBSStr(dtKABPOS_REF.Rows(CNT).Item("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")
                    Else
                        row.Item("KURZ") = "[" & iBSDec(dtKABPOS_REF.Rows(CNT).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS_REF.Rows(CNT).Item("DIM")).Trim & "] · " & iBSStr(dtKABPOS_REF.Rows(CNT).Item("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")
                    End If
                    row.Item("PRNR") = iBSStr(dtKABPOS_REF.Rows(CNT).Item("PROJEKT")).Trim
                Next
                ' rltre is set to False after a successful list load, so later L_RO_TREE calls
                ' return straight to L_RO_LIST until rltre is set True again.
                rltre = False
                ROANZ.DataSource = dtKABPOS_REF.DefaultView
                ROANZ.Focus()
            Catch exc As Exception
                Dim st As New System.Diagnostics.StackTrace()
                Dim bbb As New Fehlermeldung(st, exc, False, "")
            Finally
                System.Windows.Forms.Cursor.Current = Cursors.Arrow            'Mauszeiger verändern
                If cmdTMP IsNot Nothing Then
                    cmdTMP.Dispose()
                End If
            End Try
        Else
            cmdTMP.Parameters.Clear()
            Try
                ' The binding is released before querying, so ROANZ stays unbound if the query or
                ' the loop fails.
                ROANZ.DataSource = Nothing                          'Daten Binding lösen

                cmdTMP.Connection = cnnPGMKAIBS
                ' This branch has no upper OZ bound and uses PROJEKT_REF; every OZ that sorts
                ' after the fixed key is read. With no rows the loop is skipped and an empty view
                ' is bound.
                cmdTMP.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ"
                cmdTMP.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdTMP.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_REF
                cmdTMP.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                Call DBZugriff.MacheCmdParameterBool(cmdTMP, "KZ_STUFE", False)
                cmdTMP.CommandType = CommandType.Text
                daKABPOS_REF.SelectCommand = cmdTMP
                dtKABPOS_REF = New System.Data.DataTable
                daKABPOS_REF.Fill(dtKABPOS_REF)
                dtKABPOS_REF.Columns.Add("DROZ", GetType(String))
                dtKABPOS_REF.Columns.Add("KURZ", GetType(String))
                dtKABPOS_REF.Columns.Add("PRNR", GetType(String))

                Dim intPRS As Integer = 0
                For CNT = 0 To dtKABPOS_REF.Rows.Count - 1
                    If dtKABPOS_REF.Rows.Count < 50 Then
                        intPRS = 0
                    ElseIf dtKABPOS_REF.Rows.Count < 100 Then
                        intPRS = CNT Mod 10
                    ElseIf dtKABPOS_REF.Rows.Count < 500 Then
                        intPRS = CNT Mod 50
                    ElseIf dtKABPOS_REF.Rows.Count < 1000 Then
                        intPRS = CNT Mod 100
                    ElseIf dtKABPOS_REF.Rows.Count < 2000 Then
                        intPRS = CNT Mod 200
                    ElseIf dtKABPOS_REF.Rows.Count < 3000 Then
                        intPRS = CNT Mod 300
                    ElseIf dtKABPOS_REF.Rows.Count < 4000 Then
                        intPRS = CNT Mod 400
                    ElseIf dtKABPOS_REF.Rows.Count < 5000 Then
                        intPRS = CNT Mod 500
                    Else
                        intPRS = CNT Mod 1000
                    End If
                    If intPRS = 0 And CNT > 0 Then
                        MyBase.iBS_SetStatusText("Einlesen der Positionen ['" & CNT & "' von'" & dtKABPOS_REF.Rows.Count & "'] aktiv...")
                        Me.Refresh()
                    End If

                    Dim row As System.Data.DataRow = dtKABPOS_REF.Rows.Item(CNT)
                    Dim intCntRows As Integer = dtKABPOS_REF.Rows.Count


                    Dim strOZ As String = iBSStr(dtKABPOS_REF.Rows(CNT).Item("OZ"))
                    Call KAS113_LSHIFT_REF(strOZ,
                           REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND,
                           REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)
                    row.Item("DROZ") = REF_DROZ
                    If REF_POS = "" Then
                        row.Item("KURZ") = iBSStr(dtKABPOS_REF.Rows(CNT).Item("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")
                    Else
                        row.Item("KURZ") = "[" & iBSDec(dtKABPOS_REF.Rows(CNT).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS_REF.Rows(CNT).Item("DIM")).Trim & "] · " & iBSStr(dtKABPOS_REF.Rows(CNT).Item("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")
                    End If
                    row.Item("PRNR") = iBSStr(dtKABPOS_REF.Rows(CNT).Item("PROJEKT")).Trim
                Next

                rltre = False
                ROANZ.DataSource = dtKABPOS_REF.DefaultView
                ROANZ.Focus()

            Catch exc As Exception
                Dim st As New System.Diagnostics.StackTrace()
                Dim bbb As New Fehlermeldung(st, exc, False, "")
            Finally
                System.Windows.Forms.Cursor.Current = Cursors.Arrow            'Mauszeiger verändern
                If cmdTMP IsNot Nothing Then
                    cmdTMP.Dispose()
                End If
            End Try
        End If
    End Sub 'L_RO_LIST
    ''' <summary>
    ''' Decides whether and how reference positions are shown. The order of checks is: hidden,
    ''' excluded, no reference, list mode, then reading the project header and positions and picking
    ''' a tree depth from the level widths.
    ''' </summary>
    Private Sub L_RO_TREE()
        ' DollarStatus ends as 0 on every exit except a missing reference project, where it ends
        ' as -1.
        DollarStatus = 0
        If tsm_REF_AUS.Checked = True Then
            ' With reference display switched off, both ROANZ and REANZ are hidden and nothing is
            ' loaded.
            ROANZ.Hide()
            REANZ.Hide()
            Exit Sub
        End If
        If tsm_EXAUS.Checked = True Then
            Exit Sub
        End If

        If PROJEKT_REF = "" Then
            Exit Sub
        End If

        Call MyBase.iBS_SetStatusText("Einlesen Referenzpositionen aktiv...")
        Me.Refresh()

        ' When rltre is False or tsm_NAKT is checked, the flat list is used, so the tree builders
        ' below only run with tsm_NAKT unchecked.
        If rltre = False Then
            Call L_RO_LIST()
            Exit Sub
        End If
        If tsm_NAKT.Checked Then
            Call L_RO_LIST()
            Exit Sub
        End If

        Dim dtCMD As New System.Data.Odbc.OdbcCommand
        Try
            dtCMD.Connection = cnnPGMKAIBS
            dtCMD.Parameters.Clear()
            ' Reads the reference project's header; only row 0 is used.
            dtCMD.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            dtCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            dtCMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_REF
            dtCMD.CommandType = CommandType.Text
            daKABPRO.SelectCommand = dtCMD
            dtKABPRO.Clear()
            dtKABPRO = New System.Data.DataTable
            daKABPRO.Fill(dtKABPRO)

            ' A missing reference project shows a dialog built from the ASKText items and returns
            ' without loading positions or changing ROANZ.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                putItemID(ASKText, "T0", "Das Referenzprojekt '" & PROJEKT_REF & "' ist nicht vorhanden!" & Chr(13) & "Es wird das aktuelle Projekt als Referenz genommen.")
                putItemID(ASKText, "T1", "")
                putItemID(ASKText, "T2", "Hinweis:")
                putItemID(ASKText, "T3", "Das Referenzprojekt ist im aktuellen Projekt hinterlegt!")
                putItemID(ASKText, "T4", "")
                putItemID(ASKText, "T5", "")
                putItemID(ASKText, "B0", "OK")
                putItemID(ASKText, "B1", "")
                putItemID(ASKText, "B2", "")
                putItemID(ASKText, "B3", "")
                putItemID(ASKText, "B4", "")
                putItemID(ASKText, "B5", "")
                putItemID(ASKText, "BI", "I")
                ' DollarStatus stays 0 while the dialog is open and becomes -1 only after ASK
                ' returns.
                DollarStatus = 0
                ASK()
                DollarStatus = -1
                Exit Sub
            End If

            ' These widths decide both how KAS113_LSHIFT_REF splits each OZ key and which tree
            ' depth is built below.
            REF_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            REF_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            REF_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            REF_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            REF_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            REF_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            REF_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch exc As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim bbb As New Fehlermeldung(st, exc, False, "")
            ' On an error the method returns before any positions are loaded, leaving ROANZ bound
            ' as before.
            Exit Sub
        Finally
            dtCMD.Dispose()
            If dtCMD IsNot Nothing Then
                dtCMD.Dispose()
            End If
        End Try

        ' Released before loading, so ROANZ stays unbound if the position query fails.
        ROANZ.DataSource = Nothing                          'Daten Binding lösen
        Dim comPOS As New System.Data.Odbc.OdbcCommand
        comPOS.Connection = cnnPGMKAIBS
        comPOS.Parameters.Clear()
        Try

            ' Unlike L_RO_LIST this query has no KZ_STUFE condition, so rows of either KZ_STUFE
            ' value are loaded for the tree builders.
            comPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
            comPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            comPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_REF
            comPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
            comPOS.CommandType = CommandType.Text
            daKABPOS_REF.SelectCommand = comPOS
            dtKABPOS_REF = New System.Data.DataTable
            daKABPOS_REF.Fill(dtKABPOS_REF)

        Catch exc As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim bbb As New Fehlermeldung(st, exc, False, "")
            Exit Sub
        Finally
            If comPOS IsNot Nothing Then
                comPOS.Dispose()
            End If

        End Try

        ' The deepest level with a nonzero width picks the builder; for example, widths S5=0, S4=0
        ' and S3=2 call L_RO_TREE3. With no level widths the flat list is used, and it queries
        ' KABPOS again itself.
        If REF_OZST5 > 0 Then
            '5 STUFEN
            Call L_RO_TREE5()
            Exit Sub
        ElseIf REF_OZST4 > 0 Then
            '4 STUFEN
            Call L_RO_TREE4()
            Exit Sub
        ElseIf REF_OZST3 > 0 Then
            '3 STUFEN
            Call L_RO_TREE3()
            Exit Sub
        ElseIf REF_OZST2 > 0 Then
            '2 STUFEN
            Call L_RO_TREE2()
            Exit Sub
        ElseIf REF_OZST1 > 0 Then
            '1 STUFEN
            Call L_RO_TREE1()
            Exit Sub
        Else
            '0 STUFEN
            Call L_RO_LIST()
            Exit Sub
        End If
    End Sub 'L_RO_TREE

    '1 Stufen Treeview
    Private Sub L_RO_TREE1()
        ' Builds a two-level tree from dtKABPOS_REF. Table st1 holds one row per level-1 heading,
        ' and table pos holds the positions keyed by their level-1 value in S1. The relation S1_S0
        ' links the two so ROANZ can nest positions under their heading.
        Dim MYDataSet As New DataSet
        Try
            Dim MYDataTable As New DataTable
            MYDataTable.TableName = "st1"
            MYDataTable.Columns.Add("S1", GetType(String))
            MYDataTable.Columns.Add("TX", GetType(String))
            MYDataTable.Columns.Add("OZ", GetType(String))
            MYDataSet.Tables.Add(MYDataTable)

            Dim MYDataTableX As New DataTable
            MYDataTableX.TableName = "pos"
            MYDataTableX.Columns.Add("S1", GetType(String))
            MYDataTableX.Columns.Add("S0", GetType(String))
            MYDataTableX.Columns.Add("TX", GetType(String))
            MYDataTableX.Columns.Add("OZ", GetType(String))
            MYDataSet.Tables.Add(MYDataTableX)

            Dim Merker As Integer
            Dim STMP_OZ As String
            Merker = 0
            Dim TX_OZ As String

            Dim intSNR As Integer = 0
            ' Unlike L_RO_LIST, lists below 100 rows update the status every tenth row instead of
            ' on every row.
            For CNT = 0 To dtKABPOS_REF.Rows.Count - 1
                If dtKABPOS_REF.Rows.Count < 100 Then
                    intSNR = CNT Mod 10
                ElseIf dtKABPOS_REF.Rows.Count < 500 Then
                    intSNR = CNT Mod 50
                ElseIf dtKABPOS_REF.Rows.Count < 1000 Then
                    intSNR = CNT Mod 100
                ElseIf dtKABPOS_REF.Rows.Count < 2000 Then
                    intSNR = CNT Mod 200
                ElseIf dtKABPOS_REF.Rows.Count < 3000 Then
                    intSNR = CNT Mod 300
                ElseIf dtKABPOS_REF.Rows.Count < 4000 Then
                    intSNR = CNT Mod 400
                ElseIf dtKABPOS_REF.Rows.Count < 5000 Then
                    intSNR = CNT Mod 500
                Else
                    intSNR = CNT Mod 1000
                End If
                If intSNR = 0 And CNT > 0 Then
                    MyBase.iBS_SetStatusText("Einlesen der Referenzpositionen ['" & CNT & "' von'" & dtKABPOS_REF.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                STMP_OZ = iBSStr(dtKABPOS_REF.Rows(CNT).Item("OZ"))
                TX_OZ = iBSStr(dtKABPOS_REF.Rows(CNT).Item("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")

                Call KAS113_LSHIFT_REF(STMP_OZ,
                   REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND,
                   REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                ' Rows with an empty REF_POS keep this plain form of OZ and text.
                Dim hROKURZ As String = REF_DROZ & " " & TX_OZ

                ' A position goes to pos with S0 set to REF_POS, or to REF_POS & "_" & REF_IND
                ' when an index exists; for example, position 0010 with index A gives 0010_A. In
                ' VB a string compared = Nothing is also True for "", so an empty index gives the
                ' plain position.
                If REF_POS <> "" Then
                    hROKURZ = REF_DROZ & " · " &
                          "[" & iBSDec(dtKABPOS_REF.Rows(CNT).Item("LV_MENGE")).ToString("###,###,##0.000") &
                          " " & iBSStr(dtKABPOS_REF.Rows(CNT).Item("DIM")).Trim & "] · " &
                          TX_OZ
                    If REF_IND = Nothing Then
                        MYDataTableX.Rows.Add(REF_ST1, REF_POS, hROKURZ, STMP_OZ)
                    Else
                        MYDataTableX.Rows.Add(REF_ST1, (REF_POS & "_" & REF_IND), hROKURZ, STMP_OZ)
                    End If
                    Merker = 0
                Else
                    ' Rows with both REF_POS and REF_ST1 empty are skipped and appear in neither
                    ' table.
                    If REF_ST1 <> "" Then
                        MYDataTable.Rows.Add(REF_ST1, hROKURZ, STMP_OZ)
                        Merker = 0
                    End If
                End If
            Next

            ' Adding the relation also creates a unique constraint on st1.S1 and a foreign key on
            ' pos.S1. A repeated level-1 value, or a position whose S1 has no heading row,
            ' therefore throws here and ends in the Catch below.
            Dim parentcol() As DataColumn = New DataColumn() {MYDataSet.Tables("st1").Columns("S1")}   'Linke seite 1er Ebene
            Dim childcol() As DataColumn = New DataColumn() {MYDataSet.Tables("pos").Columns("S1")}    'Rechts seite 1 zu 2er Ebene
            Dim MyRel As New DataRelation("S1_S0", parentcol, childcol)                                 'Linke - Rechte seite
            MYDataSet.Relations.Add(MyRel)

            ROANZ.DataSource = MYDataSet                                    '& Relation

        Catch exc As Exception
            ' The warning is shown only when the reference project differs from the current one.
            ' In every case the flat list is built instead, and since L_RO_TREE reaches this
            ' method only with tsm_NAKT unchecked, L_RO_LIST reads all of PROJEKT_REF.
            If PROJEKT_NR <> PROJEKT_REF Then
                ASKText = ""
                putItemID(ASKText, "T0", "Die OZ Struktur des Referenzprojektes ist fehlerhaft! Es wird eine Liste erzeugt!")
                putItemID(ASKText, "T1", "")
                putItemID(ASKText, "T2", "")
                putItemID(ASKText, "T3", "")
                putItemID(ASKText, "T4", "")
                putItemID(ASKText, "T5", "")
                putItemID(ASKText, "B0", "OK")
                putItemID(ASKText, "B1", "")
                putItemID(ASKText, "B2", "")
                putItemID(ASKText, "B3", "")
                putItemID(ASKText, "B4", "")
                putItemID(ASKText, "B5", "")
                putItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
            End If
            Call L_RO_LIST()
        End Try

    End Sub 'L_RO_TREE1
#End Region

End Class
