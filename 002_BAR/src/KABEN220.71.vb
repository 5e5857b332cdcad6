' Menu, toolbar and dropdown handlers for a costing form over the KABPOS positions of one firm and
' project. Most handlers only set shared form state (the sort key P_SORT, the tree flag P_TREE,
' the master-data view code stamm_anz and the CB_ checkboxes) and then call form routines such as
' L_OZ_TREE, L_POSUCH or L_ANZ_OZ, which read that state. Database lookups run over ODBC on
' cnnPGMKAIBS and refill form-level adapters and tables. Messages are built into ASKText with
' PutItemID and shown by ASK(), and the caller reads DollarStatus afterwards.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Jumps to the first position that has no unit price yet. It selects non-level rows with
    ''' EP_KAL = 0 whose OZ sorts after the fixed literal, in OZ order, and opens the first one
    ''' whose index part is not "HT". If there are no rows, or every row is "HT", it shows a notice
    ''' and the OZ view instead.
    ''' </summary>
    Private Sub tsm_1O_Click(sender As Object, e As EventArgs) Handles tsm_1O.Click
        Dim cmd As New OdbcCommand

        With cmd
            .Parameters.Clear()
            .Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, so the five parameters below must be added
            ' in the same order as they appear in the WHERE clause.
            .CommandText = ("SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_KAL = ? ORDER BY OZ")
            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
            ' The helper adds the KZ_STUFE value at this point to keep the positional order; False
            ' restricts the query to rows that are not levels.
            DBZugriff.MacheCmdParameterBool(cmd, "KZ_STUFE", False)
            .Parameters.Add("EP_KAL", OdbcType.Decimal).Value = 0
            .CommandType = CommandType.Text
        End With

        Me.daKABPOS.SelectCommand = cmd
        ' A fresh table is needed because Fill appends rows to an existing table, and rows from an
        ' earlier query would otherwise be mixed in.
        Me.dtKABPOS = New DataTable
        Me.daKABPOS.Fill(dtKABPOS)

        If dtKABPOS.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine 'nicht kalkulierten' Positionen gefunden")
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

            Me.OZANZ.Show()
            Exit Sub
        End If

        For i As Integer = 0 To dtKABPOS.Rows.Count - 1 Step +1
            ' Splits the OZ string into its level, position and index parts, which are written to
            ' the shared G_ variables; only G_IND is read here.
            KAS113.KAS113_LSHIFT(iBSStr(dtKABPOS.Rows(i).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS,
                       G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ' Rows whose index part is "HT" are passed over. The first other row becomes the
            ' current OZ, and the handler exits right after displaying it.
            If G_IND = "HT" Then Continue For
            OZAktuell = dtKABPOS.Rows(i).Item("OZ")
            L_ANZ_OZ()
            Exit Sub
        Next

        ' This point is reached only when every returned row was skipped as "HT", so it shows the
        ' same notice as the empty-result case.
        ASKText = ""
        PutItemID(ASKText, "T0", "Keine 'nicht kalkulierten' Positionen gefunden")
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

        Me.OZANZ.Show()
        Exit Sub
    End Sub

    Private Sub tsnOhne_Click(sender As Object, e As EventArgs) Handles tsnOhne.Click
        ' The filter items OHNE, FEST, NEGATIV and all clear P_TREE and always rebuild the OZ
        ' tree.
        P_SORT = "OHNE"
        P_TREE = False
        L_OZ_TREE()
    End Sub

    Private Sub tsmFestpreis_Click(sender As Object, e As EventArgs) Handles tsmFestpreis.Click
        P_SORT = "FEST"
        P_TREE = False
        L_OZ_TREE()
    End Sub

    Private Sub tsmNegativ_Click(sender As Object, e As EventArgs) Handles tsmNegativ.Click
        P_SORT = "NEGATIV"
        P_TREE = False
        L_OZ_TREE()
    End Sub

    Private Sub tsmAlle_Click(sender As Object, e As EventArgs) Handles tsmAlle.Click
        P_SORT = ""
        P_TREE = False
        L_OZ_TREE()
    End Sub

    Private Sub tsmWiedervorlage_Click(sender As Object, e As EventArgs) Handles tsmWiedervorlage.Click
        ' Sets the resubmission sort and always runs the position search, leaving P_TREE as it is.
        P_SORT = "WIEDER_VL"
        L_POSUCH()
    End Sub

    Private Sub tsm_GP_Click(sender As Object, e As EventArgs) Handles tsm_GP.Click
        ' The GP, EP and LV sort items rebuild the OZ tree when tree mode is off, and run the
        ' position search when it is on.
        P_SORT = "GP_KAL"
        If Not P_TREE Then
            L_OZ_TREE()
        Else
            L_POSUCH()
        End If
    End Sub

    Private Sub tsm_EP_Click(sender As Object, e As EventArgs) Handles tsm_EP.Click
        P_SORT = "EP_KAL"
        If Not P_TREE Then
            L_OZ_TREE()
        Else
            L_POSUCH()
        End If
    End Sub

    Private Sub tsm_LV_Click(sender As Object, e As EventArgs) Handles tsm_LV.Click
        P_SORT = "LV_MEN"
        If Not P_TREE Then
            P_SORT = "LV_MEN"
            L_OZ_TREE()
        Else
            L_POSUCH()
        End If
    End Sub

    Private Sub tsm_MA_Click(sender As Object, e As EventArgs) Handles tsm_MA.Click
        ' Each of the four master-data items works the same way: it sets its one-letter code,
        ' checks only its own checkbox and hides the other three panels and SUANZ. Its panel is
        ' shown only when its counter (mazae, gezae, lozae, tlzae) is above zero, and it gets
        ' focus only while tsm_STATL is checked.
        stamm_anz = "M"
        CB_LO.Checked = False
        CB_GE.Checked = False
        CB_MA.Checked = True
        CB_TL.Checked = False
        LOANZ.Hide()
        GEANZ.Hide()
        TLANZ.Hide()
        SUANZ.Hide()
        If mazae > 0 Then
            MAANZ.Show()
            If tsm_STATL.Checked Then MAANZ.Focus()
        End If
    End Sub

    Private Sub tsm_GE_Click(sender As Object, e As EventArgs) Handles tsm_GE.Click
        stamm_anz = "G"
        CB_LO.Checked = False
        CB_MA.Checked = False
        CB_GE.Checked = True
        CB_TL.Checked = False
        LOANZ.Hide()
        MAANZ.Hide()
        TLANZ.Hide()
        SUANZ.Hide()
        If gezae > 0 Then
            GEANZ.Show()
            If tsm_STATL.Checked Then GEANZ.Focus()
        End If
    End Sub

    Private Sub tsm_LO_Click(sender As Object, e As EventArgs) Handles tsm_LO.Click
        stamm_anz = "L"
        CB_LO.Checked = True
        CB_MA.Checked = False
        CB_GE.Checked = False
        CB_TL.Checked = False
        MAANZ.Hide()
        GEANZ.Hide()
        TLANZ.Hide()
        SUANZ.Hide()
        If lozae > 0 Then
            Me.LOANZ.Show()
            If tsm_STATL.Checked Then LOANZ.Focus()
        End If
    End Sub

    Private Sub tsm_ST_Click(sender As Object, e As EventArgs) Handles tsm_ST.Click
        stamm_anz = "T"
        CB_LO.Checked = False
        CB_MA.Checked = False
        CB_GE.Checked = False
        CB_TL.Checked = True
        MAANZ.Hide()
        GEANZ.Hide()
        LOANZ.Hide()
        SUANZ.Hide()
        If tlzae > 0 Then
            Me.TLANZ.Show()
            If tsm_STATL.Checked Then TLANZ.Focus()
        End If
    End Sub

    Private Sub tsm_PV_Click(sender As Object, e As EventArgs) Handles tsm_PV.Click
        L_ZEIGE_PV()
        SUANZ.Focus()
    End Sub

    Private Sub tsm_OZANZ_Click(sender As Object, e As EventArgs) Handles tsm_OZANZ.Click
        ' L_SPEICHERN_PRUEF runs before focus moves to the OZ grid.
        L_SPEICHERN_PRUEF()
        OZANZ.Focus()
    End Sub

    Private Sub tsm_POS_Click(sender As Object, e As EventArgs) Handles tsm_POS.Click
        H_POS.Focus()
        ' Moving to the position field deactivates both entry grids.
        L_DEAKT_TLEIN()
        L_DEAKT_EKEIN()
    End Sub

    Private Sub tsm_TLNR_Click(sender As Object, e As EventArgs) Handles tsm_TLNR.Click
        L_DEAKT_EKEIN()

        ' Picks the start cell in the first TLEIN row. The checked options take precedence in the
        ' order TNR, SNR, RAF, RAL, and BEZ is the fallback. TLEIN must have at least one row.
        ' ExitEditMode leaves the cell active but not in edit mode.
        If tsm_AUFMIT_TNR.Checked = True Then
            TLEIN.Rows(0).Cells("NR_").Activated = True
        ElseIf tsm_AUFMIT_SNR.Checked = True Then
            TLEIN.Rows(0).Cells("SNR").Activated = True
        ElseIf tsm_AUFMIT_RAF.Checked = True Then
            TLEIN.Rows(0).Cells("RAF").Activated = True
        ElseIf tsm_AUFMIT_RAL.Checked = True Then
            TLEIN.Rows(0).Cells("RAL").Activated = True
        Else
            TLEIN.Rows(0).Cells("BEZ").Activated = True
        End If
        TLEIN.PerformAction(UltraGridAction.ExitEditMode, False, False)
    End Sub

    Private Sub tsm_EKNR_Click(sender As Object, e As EventArgs) Handles tsm_EKNR.Click
        L_DEAKT_TLEIN()
        ' With EK215 checked, the first row's KA1 cell is used. Otherwise the handler looks for
        ' the first EKEIN row whose KA_ or EP_ value is empty.
        If tsm_EK215.Checked Then
            EK215.Focus()
            EK215.Rows(0).Cells("KA1").Activated = True
            EK215.Rows(0).Cells("KA1").Selected = True
            EK215.PerformAction(UltraGridAction.ExitEditMode, False, False)
        Else
            EKEIN.Focus()
            Try
                For Each row As UltraGridRow In EKEIN.Rows
                    ' Or does not short-circuit, so both cells are read for every row.
                    If row.Cells("KA_").Value = "" Or row.Cells("EP_").Value = "" Then
                        row.Activated = True
                        Try
                            If AufsetzenMit_EKT = "BEZ" Then
                                row.Cells("BEZ").Activated = True
                            ElseIf AufsetzenMit_EKT = "KA" Then
                                ' With the KA setting, the KA_ cell is activated only when
                                ' tsm_KAANZ is checked. If it is not checked, the row stays active
                                ' with no cell chosen.
                                If tsm_KAANZ.Checked Then
                                    KAANZ.Show()
                                    KAANZ.Focus()
                                    row.Cells("KA_").Activated = True
                                    KAANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                                End If
                            Else
                                row.Cells("ART").Activated = True
                            End If
                        Catch ex As Exception
                        End Try
                        EKEIN.PerformAction(UltraGridAction.ExitEditMode, False, False)
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub tsm_SU_Click(sender As Object, e As EventArgs) Handles tsm_SU.Click
        SUEIN.Focus()
    End Sub

    Private Sub tsm_PR_Click(sender As Object, e As EventArgs) Handles tsm_PR.Click
        L_MA_TREE()
        ' Reopening tsm_OPTIONEN keeps the options dropdown open after the click, as also happens
        ' in the MALO, MAZU and EKT numbering handlers.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_VERDI_Click(sender As Object, e As EventArgs) Handles tsm_VERDI.Click
        L_ANZ_TL()
        ' After L_ANZ_TL the TLEKT rows are expanded at every level.
        TLEKT.Rows.ExpandAll(True)
    End Sub

    Private Sub tsm_MALO_Click(sender As Object, e As EventArgs) Handles tsm_MALO.Click
        L_ANZ_TL()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_MAZU_Click(sender As Object, e As EventArgs) Handles tsm_MAZU.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Only shows the notice and reopens the options dropdown; it changes no setting itself.
    ''' </summary>
    Private Sub tsm_EKT_NUM_Click(sender As Object, e As EventArgs) Handles tsm_EKT_NUM.Click
        ASKText = ""
        PutItemID(ASKText, "T0", "Diese Option 'Zeilennummerierung der EKT's' wird beim nächsten Programmstart aktiviert.")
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
        DollarStatus = 0
        ASK()

        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub DD_KAT_MA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DD_KAT_MA.SelectedIndexChanged
        ' Changes are ignored while StartMerker is set.
        If StartMerker Then Exit Sub

        Dim PA() As String

        ' The list text is split on "·", and its first part, trimmed, is the catalog number looked
        ' up with type "M".
        PA = DD_KAT_MA.SelectedItem.Trim.split("·")

        Dim cmd As New OdbcCommand

        With cmd
            .Parameters.Clear()

            ' Using disposes the command when the block ends, including on the Exit Sub taken when
            ' no catalog is found.
            Using cmd
                Try
                    .Connection = cnnPGMKAIBS
                    .CommandText = ("SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?")
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
                    .Parameters.Add("TYP", OdbcType.Char).Value = "M"
                    .Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(PA(0)).Trim
                    .CommandType = CommandType.Text

                    Me.daKASKAT.SelectCommand = cmd
                    Me.dtKASKAT = New DataTable
                    Me.daKASKAT.Fill(dtKASKAT)

                    If dtKASKAT.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der Katalog '" & iBSStr(PA(0)).Trim & "' wurde nicht gefunden!")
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
                        DollarStatus = 0
                        ASK()
                        Exit Sub
                    End If

                    ' An empty NUMMER falls back to "M".
                    uk_ma = iBSStr(dtKASKAT.Rows(0)("NUMMER")).Trim
                    If uk_ma = "" Then uk_ma = "M"

                    ' Switches the display to the M master data (checkbox and stamm_anz) before
                    ' the tree is rebuilt with L_MA_TREE and L_AUFMIT_TL.
                    CB_TL.Checked = False
                    CB_GE.Checked = False
                    CB_MA.Checked = True
                    CB_LO.Checked = False
                    stamm_anz = "M"
                    CB_MA.Checked = True

                    matre = True

                    L_MA_TREE()
                    L_AUFMIT_TL()
                Catch ex As Exception
                    ' Any error in the lookup or the rebuild is passed to Fehlermeldung together
                    ' with the current stack trace.
                    Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")
                End Try
            End Using
        End With
    End Sub

    Private Sub tsm_EXCEL_MouseLeave(sender As Object, e As EventArgs) Handles tsm_EXCEL.MouseLeave
        tsm_EXCEL.ToolTipText = ""
    End Sub

    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        ' DranzMerker is cleared on every click, so only the third answer below leaves it set for
        ' L_EXCEL.
        DranzMerker = False

        ' With no BAUAKTE_PROJEKT the export runs at once and no question is asked.
        If BAUAKTE_PROJEKT = "" Then
            L_EXCEL("")
            Exit Sub
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die Kalkulation zusätzlich in der Bauakte gespeichert werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", BAUAKTE_PROJEKT)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Nein")
            PutItemID(ASKText, "B2", "Ausgabe bearbeiten")
            PutItemID(ASKText, "B3", "Abbruch")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()

            ' DollarStatus 1 passes the project to L_EXCEL, 2 exports without it, and 3 exports
            ' without it with DranzMerker set. Any other value, including the 0 set before ASK,
            ' ends the handler without exporting.
            If DollarStatus = 1 Then
                L_EXCEL(BAUAKTE_PROJEKT)
                Exit Sub
            ElseIf DollarStatus = 2 Then
                L_EXCEL("")
                Exit Sub
            ElseIf DollarStatus = 3 Then
                DranzMerker = True
                L_EXCEL("")
                Exit Sub
            End If
            Return
        End If
    End Sub
End Class
