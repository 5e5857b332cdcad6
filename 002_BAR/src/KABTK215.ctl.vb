' Menu and toolbar handlers for the KABTK215 form, all working on form-level state shared with the
' rest of the partial class. The sort and search entries set P_SORT and P_TREE and then call
' L_OZ_TREE, which reads both. F5 and F6 step to the previous or next entry, and each ends by
' setting OZAktuell and LEPO and calling L_ANZ_OZ. They query the KABPOS table directly when
' tsm_STUSU is unchecked, and step through the OZANZ grid when it is checked. The StartMerker flag
' is raised around the grid steps so that tsm_NORM_Click does nothing while they run. The
' remaining handlers reset the window layout or choose which of the LOANZ, MAANZ, GEANZ and TLANZ
' panels is shown.
Imports GL
Imports Infragistics.Win

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Menü "


    Private Sub tsm_POSUCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_POSUCH.Click

        ' The modal dialog is created on every click and gets the dtKABPOA table, but it is shown
        ' only when tsm_POSUCH_PA is unchecked.
        Dim POSUCH_DLG = New POSUCH
        AddOwnedForm(POSUCH_DLG)
        POSUCH_DLG.dtKABPOA = dtKABPOA
        POSUCH_DLG.ShowInTaskbar = False

        Try
            ' Decides whether the non-modal X_POSUCH can be reused. If X_POSUCH is Nothing,
            ' reading Owner throws and the Catch clears it. An owner that converts to an empty
            ' string compares equal to Nothing in VB, so that case also clears the reference.
            If GL.GLModule.iBSStr(X_POSUCH.Owner).Trim = Nothing Then
                X_POSUCH = Nothing
            End If
        Catch ex As Exception
            X_POSUCH = Nothing
        End Try


        ' With tsm_POSUCH_PA checked, only one non-modal search window exists at a time. An
        ' existing one is just restored from minimized and the handler returns without calling
        ' Show again.
        If tsm_POSUCH_PA.Checked = True Then
            If X_POSUCH Is Nothing Then
                X_POSUCH = New POSUCH
                AddOwnedForm(X_POSUCH)
                X_POSUCH.ShowInTaskbar = False
            Else
                X_POSUCH.WindowState = FormWindowState.Normal
                Exit Sub
            End If

            Try
                X_POSUCH.Show()
                X_POSUCH.Activate()
            Catch ex As Exception
                Dim ST As New StackTrace(0, True)
                Dim FM As New GL.Fehlermeldung(ST, ex, False)
            Finally
            End Try

        Else
            Try
                ' The form is disabled while the modal dialog runs. Finally re-enables it even if
                ' ShowDialog or Dispose throws.
                Me.Enabled = False
                POSUCH_DLG.ShowDialog()
                POSUCH_DLG.Dispose()
            Catch ex As Exception
                Dim ST As New StackTrace(0, True)
                Dim FM As New GL.Fehlermeldung(ST, ex, False)
            Finally
                Me.Enabled = True
            End Try

            ' The dialog hands back its choice through BAR_Global.POSUCH_OZ. An empty value means
            ' nothing was chosen, and nothing is displayed.
            If BAR_Global.POSUCH_OZ = "" Then
                Exit Sub
            End If

            LEPO = BAR_Global.POSUCH_OZ

            Dim POSUCH As String
            Dim ROW As Infragistics.Win.UltraWinGrid.UltraGridRow
            ' The loop stops at the first OZANZ row for which L_HOLE_OZ returns a value equal to
            ' True. L_ANZ_OZ(LEPO) runs whether or not such a row is found.
            For Each ROW In OZANZ.Rows
                POSUCH = L_HOLE_OZ(ROW)
                If POSUCH = True Then
                    L_ANZ_OZ(LEPO)
                    Exit Sub
                End If
            Next ROW

            L_ANZ_OZ(LEPO)

        End If

    End Sub

    Private Sub tsmAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAlle.Click

        ' An empty P_SORT together with P_TREE = False is the unfiltered list that L_OZ_TREE
        ' builds.
        P_SORT = ""
        P_TREE = False
        L_OZ_TREE()

    End Sub
    Private Sub tsmWiedervorlage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmWiedervorlage.Click

        P_SORT = "WIEDER_VL"
        P_TREE = False
        L_OZ_TREE()

    End Sub

    Private Sub tsm_GP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_GP.Click

        ' The GP, EP and LV entries choose their P_SORT key by the current P_TREE. Here, in tree
        ' mode, the click is handed to the position search instead of re-sorting.
        If P_TREE = False Then
            P_SORT = "GP_KAL"
            L_OZ_TREE()
        Else
            tsm_POSUCH.PerformClick()
        End If

    End Sub

    Private Sub tsm_EP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EP.Click

        If P_TREE = False Then
            P_SORT = "EP_KAL"
            L_OZ_TREE()
        Else
            ' In tree mode a different key is used and P_TREE is cleared, so the next EP or LV
            ' click takes the "_KAL"/"_MEN" branch.
            P_SORT = "EP"
            P_TREE = False
            L_OZ_TREE()
        End If

    End Sub


    Private Sub tsm_LV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_LV.Click

        If P_TREE = False Then
            P_SORT = "LV_MEN"
            L_OZ_TREE()
        Else
            P_SORT = "LVMENGE"
            P_TREE = False
            L_OZ_TREE()
        End If

    End Sub


    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click

        tsm_NORM.PerformClick()

    End Sub


    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click

        ' StartMerker is True while F5 or F6 move the grid. This guard keeps the layout reset from
        ' running during those moves.
        If StartMerker = True Then
            Exit Sub
        End If

        ' Fixed layout: five splitter positions and a 1280 by 1024 window at 0,0. The x_pos and
        ' y_pos fields are also reset to 0, so any later code that reads them sees the origin.
        SPLITTER_VER.SplitterDistance = 912
        SPLITTER_HLI.SplitterDistance = 420
        SPLITTER_VLI.SplitterDistance = 475
        SPLITTER_VL2.SplitterDistance = 210
        SPLITTER_HRE.SplitterDistance = 480
        x_pos = 0
        y_pos = 0
        Me.Width = 1280
        Me.Height = 1024
        Me.WindowState = FormWindowState.Maximized
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)

        ' After the layout, the view settings are applied again and the TL display is redrawn for
        ' the last shown entry, LEPO.
        L_SETZE_VG()
        L_ANZ_TL(LEPO)

    End Sub

    Private Sub tsm_Umschalten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_Umschalten.Click

        L_ANZ_UM()

    End Sub

    Private Sub tsb_Umschalten_Click(sender As Object, e As EventArgs) Handles tsb_Umschalten.Click

        L_ANZ_UM()

    End Sub


    Private Sub tsmTextsuche_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_Textsuche.LostFocus

        ' The search runs when the text box loses focus. An empty box builds a one-button message
        ' in ASKText through PutItemID: T0 holds the text, B0 the single "OK" button and BI is
        ' "I". BAR_Subs.ASK then shows it, and the sort stays unchanged.
        If tsm_Textsuche.Text = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keinen Suchtext eingegeben!")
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
            BAR_Subs.ASK()
            Exit Sub
        End If

        P_SORT = "TEXTSUCHE"
        P_TREE = False
        L_OZ_TREE()

    End Sub



    Private Sub F5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F5.Click

        ' L_SPEICHERN_PRUEF runs before OZAktuell is changed, so it still sees the entry that is
        ' being left.
        L_SPEICHERN_PRUEF()

        If tsm_STUSU.Checked = False Then

            Try
                ' The current key is taken from the first row of dtKABPOS. If the table is empty,
                ' Rows(0) throws. The old OZAktuell is then kept, or the handler returns when that
                ' is empty.
                OZAktuell = iBSStr(dtKABPOS.Rows(0).Item("OZ"))
            Catch ex As Exception
                If OZAktuell = "" Then
                    Exit Sub
                End If
            End Try

            G_POS = ""
            Dim OZ_HOCHKOPIE = OZAktuell
            Dim I As Integer
            Do Until G_POS <> ""
                I = I + 1
                If I > 5 Then Exit Sub
                Dim KABPOS_BAS As New Odbc.OdbcCommand

                KABPOS_BAS.Parameters.Clear()
                Try
                    KABPOS_BAS.Connection = cnnPGMKAIBS
                    KABPOS_BAS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ < ? ORDER BY OZ DESC"
                    KABPOS_BAS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    KABPOS_BAS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    KABPOS_BAS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_HOCHKOPIE
                    KABPOS_BAS.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = KABPOS_BAS
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)

                    ' No lower key exists, so this is the first entry. The handler returns
                    ' silently, while F6 shows a message in the same case.
                    If dtKABPOS.Rows.Count = 0 Then
                        Exit Sub
                    End If

                    ' KAS113_LSHIFT fills the G_ fields from the found key. Only G_POS is tested
                    ' here, as the loop's exit condition.
                    KAS113.KAS113_LSHIFT(iBSStr(dtKABPOS.Rows(0).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    OZ_HOCHKOPIE = iBSStr(dtKABPOS.Rows(0).Item("OZ"))
                Catch ex As Exception
                Finally
                    KABPOS_BAS.Dispose()
                End Try
            Loop

            ' dtKABPOS still holds the last query result, so row 0 is the entry the loop stopped
            ' on.
            Try
                OZAktuell = iBSStr(dtKABPOS.Rows(0).Item("OZ"))
                LEPO = OZAktuell
                L_ANZ_OZ(OZAktuell)
            Catch ex As Exception
            End Try

            Exit Sub

        End If

        ' The grid path, used when tsm_STUSU is checked. StartMerker is raised only across the two
        ' grid actions.
        StartMerker = True

        OZANZ.PerformAction(UltraWinGrid.UltraGridAction.FirstRowInGrid)
        OZANZ.PerformAction(UltraWinGrid.UltraGridAction.AboveRow)

        StartMerker = False

        Try
            OZAktuell = iBSStr(OZANZ.ActiveRow.Cells.Item("OZ").Value)
            ' KAS113_LSHIFT_REF fills the REF_ fields from the key of the newly active row, and
            ' REF_IND and REF_POS are tested next.
            KAS113.KAS113_LSHIFT_REF(OZAktuell, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

            Try
                ' A two-character index starting with "ht" in any case (for example "HT") makes
                ' the handler step one more row up and split that row's key again. The comparison
                ' turns the length into a string and then compares it with the integer 2. Any
                ' exception from this check is ignored.
                If iBSStr(REF_IND.Length).Trim = 2 Then
                    If REF_IND.ToLower.Substring(0, 2) = "ht" Then
                        OZANZ.PerformAction(UltraWinGrid.UltraGridAction.AboveRow)
                        OZAktuell = iBSStr(OZANZ.ActiveRow.Cells.Item("OZ").Value)
                        KAS113.KAS113_LSHIFT_REF(OZAktuell, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)
                    End If
                End If
            Catch ex As Exception
            End Try

            ' An empty REF_POS means the active row does not qualify as a position. An expanded
            ' row then collapses all rows, otherwise the first row is made active. The Catch
            ' applies the same fallback when there is no active row or its cell cannot be read.
            If REF_POS = "" Then
                If OZANZ.ActiveRow.Expanded = True Then
                    OZANZ.PerformAction(UltraWinGrid.UltraGridAction.CollapseAll)
                Else
                    OZANZ.PerformAction(UltraWinGrid.UltraGridAction.FirstRowInGrid)
                End If
            End If

        Catch ex As Exception
            If OZANZ.ActiveRow.Expanded = True Then
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.CollapseAll)
            Else
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.FirstRowInGrid)
            End If
        End Try

        LEPO = OZAktuell
        L_ANZ_OZ(OZAktuell)

    End Sub

    Private Sub F6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F6.Click

        ' ZPZ keeps the key held before L_SPEICHERN_PRUEF. It is the fallback when dtKABPOS has no
        ' row to read.
        Dim ZPZ As String = OZAktuell

        L_SPEICHERN_PRUEF()

        If tsm_STUSU.Checked = False Then

            Try
                OZAktuell = iBSStr(dtKABPOS.Rows(0).Item("OZ"))
            Catch ex As Exception
                OZAktuell = ZPZ
            End Try

            G_POS = ""
            Dim OZ_HOCHKOPIE = OZAktuell
            Dim I As Integer
            ' The forward mirror of F5: keys above OZ_HOCHKOPIE in ascending order, so row 0 is
            ' the nearest higher key. It uses the same five-pass limit and the same G_POS exit
            ' test.
            Do Until G_POS <> ""
                I = I + 1
                If I > 5 Then Exit Sub
                Dim KABPOS_BAS As New Odbc.OdbcCommand

                KABPOS_BAS.Parameters.Clear()
                Try
                    KABPOS_BAS.Connection = cnnPGMKAIBS
                    KABPOS_BAS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                    KABPOS_BAS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    KABPOS_BAS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    KABPOS_BAS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_HOCHKOPIE
                    KABPOS_BAS.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = KABPOS_BAS
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)

                    ' With no higher key, a one-button message is shown using BI "W" instead of
                    ' "I", and the handler returns without changing the display.
                    If dtKABPOS.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine weitere Position vorhanden!")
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
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        BAR_Subs.ASK()
                        Exit Sub
                    End If

                    KAS113.KAS113_LSHIFT(iBSStr(dtKABPOS.Rows(0).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    OZ_HOCHKOPIE = iBSStr(dtKABPOS.Rows(0).Item("OZ"))
                Catch ex As Exception
                Finally
                    KABPOS_BAS.Dispose()
                End Try
            Loop

            Try
                OZAktuell = iBSStr(dtKABPOS.Rows(0).Item("OZ"))
                LEPO = OZAktuell
                L_ANZ_OZ(OZAktuell)
            Catch ex As Exception
            End Try

            Exit Sub

        End If

        StartMerker = True

        OZANZ.PerformAction(UltraWinGrid.UltraGridAction.FirstRowInGrid)
        ' The grid path mirrors F5 but moves with BelowRow, and its fallback jumps to the last row
        ' instead of the first.
        OZANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowRow)

        StartMerker = False


        Try
            OZAktuell = iBSStr(OZANZ.ActiveRow.Cells.Item("OZ").Value)
            KAS113.KAS113_LSHIFT_REF(OZAktuell, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

            Try
                If iBSStr(REF_IND.Length).Trim = 2 Then
                    ' An "ht" index here skips one row further down and splits that row's key
                    ' again.
                    If REF_IND.ToLower.Substring(0, 2) = "ht" Then
                        OZANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowRow)
                        OZAktuell = iBSStr(OZANZ.ActiveRow.Cells.Item("OZ").Value)
                        KAS113.KAS113_LSHIFT_REF(OZAktuell, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)
                    End If
                End If
            Catch ex As Exception
            End Try

            If REF_POS = "" Then
                If OZANZ.ActiveRow.Expanded = True Then
                    OZANZ.PerformAction(UltraWinGrid.UltraGridAction.CollapseAll)
                Else
                    OZANZ.PerformAction(UltraWinGrid.UltraGridAction.LastRowInGrid)
                End If
            End If

        Catch ex As Exception
            If OZANZ.ActiveRow.Expanded = True Then
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.CollapseAll)
            Else
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.LastRowInGrid)
            End If
        End Try

        LEPO = OZAktuell
        L_ANZ_OZ(OZAktuell)

    End Sub

    Private Sub tsm_ZEBRA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' L_TLINI runs before L_ANZ_TL so the TL display is rebuilt for LEPO after initialisation.
        L_TLINI()
        L_ANZ_TL(LEPO)

    End Sub


    Private Sub tsm_F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_F8.Click
        ' The F8 button caption follows the check state of tsm_F8. ShowDropDown opens tsm_OPTIONEN
        ' again so the menu stays visible after the click.
        If tsm_F8.Checked = True Then
            F8.Text = "F8: OK [OZ+]"
        Else
            F8.Text = "F8: OK"
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub


    Private Sub tsm_LO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_LO.Click

        ' The four panel handlers share one pattern: set stamm_anz to a letter, check exactly one
        ' CB_ box and hide the other panels, including RLANZ, POANZ and REANZ. The chosen panel is
        ' shown and focused only when its counter (lozae, mazae, gezae or tlzae) is above zero. At
        ' zero, every one of these panels stays hidden.
        stamm_anz = "L"
        CB_LO.Checked = True
        CB_GE.Checked = False
        CB_MA.Checked = False
        CB_TL.Checked = False

        MAANZ.Hide()
        GEANZ.Hide()
        TLANZ.Hide()
        RLANZ.Hide()
        POANZ.Hide()
        REANZ.Hide()
        If lozae > 0 Then
            LOANZ.Show()
            LOANZ.Focus()
        End If
    End Sub

    Private Sub tsm_MA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_MA.Click
        stamm_anz = "M"
        CB_LO.Checked = False
        CB_GE.Checked = False
        CB_MA.Checked = True
        CB_TL.Checked = False
        LOANZ.Hide()
        GEANZ.Hide()
        TLANZ.Hide()
        RLANZ.Hide()
        POANZ.Hide()
        REANZ.Hide()
        If mazae > 0 Then
            MAANZ.Show()
            MAANZ.Focus()
        End If
    End Sub

    Private Sub tsm_GE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_GE.Click
        stamm_anz = "G"
        CB_LO.Checked = False
        CB_GE.Checked = True
        CB_MA.Checked = False
        CB_TL.Checked = False
        LOANZ.Hide()
        MAANZ.Hide()
        TLANZ.Hide()
        RLANZ.Hide()
        POANZ.Hide()
        REANZ.Hide()
        If gezae > 0 Then
            GEANZ.Show()
            GEANZ.Focus()
        End If
    End Sub

    Private Sub tsm_ST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ST.Click
        ' "T" belongs to the TLANZ panel and the CB_TL box, and tlzae must be above zero for the
        ' panel to show.
        stamm_anz = "T"
        CB_LO.Checked = False
        CB_TL.Checked = True
        CB_MA.Checked = False
        CB_GE.Checked = False
        LOANZ.Hide()
        MAANZ.Hide()
        GEANZ.Hide()
        RLANZ.Hide()
        POANZ.Hide()
        REANZ.Hide()
        If tlzae > 0 Then
            TLANZ.Show()
            TLANZ.Focus()
        End If
    End Sub

#End Region


End Class
