' Responds to a click in the OZANZ grid by loading the reference position for the clicked OZ and
' showing its unit price, its quantity with unit and its text. The reference project is either the
' clicked row's PRNR, whose matching PRANZ row is then activated, or PROJEKT_REF when P_TRE is
' set. KAS113_LSHIFT_REF splits the OZ into stage and position parts, and rows without a position
' part only toggle their expansion. The KABPOS row is read into dtKABPOS_REF, and a scroll handler
' sets ScrollenAktiv.
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Partial Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub OZANZ_ClickCell(sender As Object, e As UltraWinGrid.ClickCellEventArgs) Handles OZANZ.ClickCell
        If OZANZ.ActiveRow Is Nothing Then Exit Sub
        iBS_SetStatusText("Referenzprojekt: " & PROJEKT_REF)
        Refresh()
        ' The displays are emptied first, so an early exit below never leaves the previous row's
        ' values showing.
        ANZ_EP.Value = ""
        ANZ_LV.Value = ""
        LTANZ.Text = ""
        Dim PRNR_REF As String = ""
        If Not P_TRE Then
            PRNR_REF = iBSStr(OZANZ.ActiveRow.Cells.Item("PRNR").Value).Trim
            For Each PRANZ_Row As UltraGridRow In PRANZ.Rows
                ' Only the first PRANZ row whose POV equals the project number is activated.
                If iBSStr(PRANZ_Row.Cells.Item("POV").Value) = PRNR_REF Then
                    PRANZ_Row.Activated = True
                    Exit For
                End If
            Next
        Else
            PRNR_REF = PROJEKT_REF
        End If
        MEANZ.DataSource = Nothing
        Try
            OZRef = iBSStr(OZANZ.ActiveRow.Cells.Item("OZ").Value)
            KAS113_LSHIFT_REF(OZRef,
                            REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND,
                            REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)
            ' An empty position part marks a stage row, so the click expands or collapses it
            ' instead of loading a position.
            If REF_POS = "" Then
                If OZANZ.ActiveRow.Expanded Then
                    OZANZ.PerformAction(UltraWinGrid.UltraGridAction.CollapseRow)
                Else
                    OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ExpandRow)
                End If
                Exit Sub
            End If
        Catch ex As Exception
            ' If splitting the OZ fails, a collapsed row is expanded and an expanded row only
            ' leaves edit mode.
            If OZANZ.ActiveRow.Expanded Then
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode)
            Else
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ExpandRow)
            End If
            Exit Sub
        End Try
        PRANZ.Show()
        LTANZ.Show()

        Dim cmdDB As New Odbc.OdbcCommand

        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABPOS WHERE " &
                                         "FIRMA = ? AND " &
                                         "PROJEKT = ? AND " &
                                         "OZ = ? AND " &
                                         "KZ_STUFE = ?"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PRNR_REF
            cmdDB.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZRef
            DBZugriff.MacheCmdParameterBool(cmdDB, "KZ_STUFE", P_TRE)
            cmdDB.CommandType = CommandType.Text
            daKABPOS_REF.SelectCommand = cmdDB
            dtKABPOS_REF.Clear()
            dtKABPOS_REF = New DataTable
            daKABPOS_REF.Fill(dtKABPOS_REF)
            ' An empty result is thrown so that a missing row and a failed query end in the same
            ' "not found" message.
            If dtKABPOS_REF.Rows.Count = 0 Then Throw New InvalidOperationException()

        Catch ex As Exception
            ASKText = ""
            ' Only text line T0 and the OK button B0 are filled; the other slots are cleared.
            PutItemID(ASKText, "T0", "Position/Stufe " & REF_DROZ & " nicht gefunden [Fehlstufe?]!")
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
        Finally
            ' This also runs after the Exit Sub in the Catch, so the command is disposed on every
            ' path.
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try
        ' Only the first returned row is used; for example, EP_KAL 1234.5 shows with two decimals
        ' and group separators, followed by the euro sign.
        ANZ_EP.Value = iBSDec(dtKABPOS_REF.Rows(0).Item("EP_KAL")).ToString("###,###,##0.00") & " €"
        ANZ_LV.Value = iBSDec(dtKABPOS_REF.Rows(0).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS_REF.Rows(0).Item("DIM")).Trim
        Dim Text As String = iBSStr(dtKABPOS_REF.Rows(0).Item("TEXT")).Trim
        Dim LANG As String = iBSStr(dtKABPOS_REF.Rows(0).Item("LANG")).Trim
        ' LANG is preferred, and TEXT is shown only when LANG is empty after trimming.
        If LANG = "" Then
            LTANZ.Text = Text
        Else
            LTANZ.Text = LANG
        End If
        L_ME_ANZ()
    End Sub

    Private Sub OZANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles OZANZ.AfterRowRegionScroll
        ScrollenAktiv = True
    End Sub

End Class
