' Toggles and reloads the tree views of a form for one firm and project, and computes project
' status figures from the KABPOS table. L_ANZ_UM and B_UM_Click flip shared flags, unbind the
' grids and rebuild them through the L_*_TREE methods. Both queries run through the shared adapter
' daKABPOS, replace the shared table dtKABPOS, and leave the split OZ parts of the last row they
' examined in the G_ fields. Errors are passed to Fehlermeldung and not rethrown.
Imports GL

Imports System.Data.Odbc

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'TREEVIEW

    '########################################################################################################################
    '#### UMSCHALTEN
    '########################################################################################################################
    Private Sub L_ANZ_UM()
        ' The grid is unbound in both branches, so it never keeps rows from the previous mode when
        ' L_OZ_TREE runs.
        OZANZ.DataSource = Nothing

        ' True on entry means switching off with no database read; false means KABPOS is reloaded
        ' before the tree is built.
        If P_TREE = True Then
            P_TREE = False
            L_OZ_TREE()
        Else
            P_TREE = True

            Dim CMD As New Odbc.OdbcCommand
            Try
                CMD.Connection = cnnPGMKAIBS

                CMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                With CMD.Parameters
                    .Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    .Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    ' Only OZ values that sort after this fixed string are read, and ORDER BY OZ
                    ' hands them to the loop in ascending order.
                    .Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                End With
                CMD.CommandType = CommandType.Text

                daKABPOS.SelectCommand = CMD
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                Dim OZ As String
                OZ = ""

                ' Stops at the first row whose split leaves G_POS non-empty, so L_OZ_TREE sees
                ' that row's parts in the G_ fields; with no such row they hold the last row's
                ' parts, and with no rows they keep earlier values.
                For Z As Integer = 0 To dtKABPOS.Rows.Count - 1
                    OZ = iBSStr(dtKABPOS.Rows(Z).Item("OZ"))
                    KAS113_LSHIFT(OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    If G_POS <> "" Then Exit For
                Next

                L_OZ_TREE()
            Catch myException As Exception
                ' On failure the tree is not rebuilt, yet P_TREE stays True.
                Dim STR As New StackTrace
                Dim X As New Fehlermeldung(STR, myException, False, "")
            Finally
                CMD.Dispose()
            End Try
        End If
    End Sub

    Private Sub B_UM_Click(sender As Object, e As EventArgs) Handles B_UM.Click
        ' Each checked group is handled on its own: if either of its two flags is set, both are
        ' cleared; otherwise L_HOLE_SM runs first. With several boxes checked and their flags
        ' clear, L_HOLE_SM runs once per group.
        If CB_MA.Checked = True Then
            If magru Or matre Then
                magru = False
                matre = False
                MAANZ.DataSource = Nothing
                L_MA_TREE()
            Else
                L_HOLE_SM()
                MAANZ.DataSource = Nothing
                L_MA_TREE()
            End If
        End If

        If CB_GE.Checked = True Then
            If gegru Or getre Then
                gegru = False
                getre = False
                GEANZ.DataSource = Nothing
                L_GE_TREE()
            Else
                L_HOLE_SM()
                GEANZ.DataSource = Nothing
                L_GE_TREE()
            End If
        End If

        If CB_LO.Checked = True Then
            If logru Or lotre Then
                logru = False
                lotre = False
                LOANZ.DataSource = Nothing
                L_LO_TREE()
            Else
                L_HOLE_SM()
                LOANZ.DataSource = Nothing
                L_LO_TREE()
            End If
        End If

        If CB_TL.Checked = True Then
            If tlgru Or tltre Then
                tlgru = False
                tltre = False
                TLANZ.DataSource = Nothing
                L_TL_TREE()
            Else
                L_HOLE_SM()
                TLANZ.DataSource = Nothing
                L_TL_TREE()
            End If
        End If

    End Sub

    Private Sub B_PV_Click(sender As Object, e As EventArgs) Handles B_PV.Click
        L_ZEIGE_PV()
        SUANZ.Focus()
    End Sub


    Public Sub L_SCHALTEN(ByVal _art As String)


    End Sub

    '########################################################################################################################
    '#### PROJEKTSTATUS
    '########################################################################################################################
    Public Sub L_HOLE_PS()
        Dim CMD As New Odbc.OdbcCommand
        Try
            CMD.Connection = cnnPGMKAIBS

            CMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND OZ > ? ORDER BY OZ"
            With CMD.Parameters
                .Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ' ODBC ? placeholders bind by position, so KZ_STUFE must stay between PROJEKT and
                ' OZ.
                MacheCmdParameterBool(CMD, "KZ_STUFE", False)
                .Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
            End With
            CMD.CommandType = CommandType.Text

            daKABPOS.SelectCommand = CMD
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            Dim OZSTR As String

            ' If the query or loop throws, the display fields keep their old text while PR_GES_H
            ' and PR_GES_B may hold partial sums.
            PR_GES_H = 0
            PR_GES_B = 0
            Dim ANZ_HT As Integer = 0
            Dim iAnzPM As Integer = 0
            Dim iAnzPZ As Integer = 0
            Dim iAnzPO As Integer = 0
            Dim dSumme As Double

            For Z As Integer = 0 To dtKABPOS.Rows.Count - 1
                OZSTR = iBSStr(dtKABPOS.Rows(Z).Item("OZ"))
                KAS113_LSHIFT(OZSTR, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' Rows with G_IND "HT" are left out of every count and total; ANZ_HT counts the
                ' rest.
                If G_IND = "HT" Then
                    Continue For
                End If

                ANZ_HT += 1

                ' Both EP_KAL and EP_ZIEL zero counts as PO, only EP_ZIEL zero as PM, any nonzero
                ' EP_ZIEL as PZ; e.g. EP_KAL 12 with EP_ZIEL 0 is PM.
                If iBSDec(dtKABPOS.Rows(Z).Item("EP_KAL")) = 0 And iBSDec(dtKABPOS.Rows(Z).Item("EP_ZIEL")) = 0 Then
                    iAnzPO += 1
                ElseIf iBSDec(dtKABPOS.Rows(Z).Item("EP_ZIEL")) = 0 Then
                    iAnzPM += 1
                Else
                    iAnzPZ += 1
                End If

                ' Hours are taken only when GP_KAL is nonzero, as STD_VOR × LV_MENGE rounded to
                ' two places away from zero; e.g. 1.5 × 3.333 = 4.9995 becomes 5.00.
                If iBSDec(dtKABPOS.Rows(Z).Item("GP_KAL")) = 0 Then
                    dSumme = 0.00
                Else
                    dSumme = CDbl(Math.Round(iBSDec(dtKABPOS.Rows(Z).Item("STD_VOR")) * iBSDec(dtKABPOS.Rows(Z).Item("LV_MENGE")), 2, MidpointRounding.AwayFromZero))
                    dSumme = Math.Round(dSumme, 2, MidpointRounding.AwayFromZero)
                End If

                PR_GES_H = CDbl(PR_GES_H) + dSumme
                PR_GES_B = PR_GES_B + iBSDec(dtKABPOS.Rows(Z).Item("GP_KAL"))
            Next
            ' Groups thousands and always shows two decimals, so 1234.5 prints as 1,234.50 under a
            ' culture with comma grouping.
            GESAMT_H.Value = PR_GES_H.ToString("###,###,###,##0.00") + " h"
            GESAMT_B.Value = PR_GES_B.ToString("###,###,###,##0.00") + " €"

            ANZ_OZ.Value = ANZ_HT
            ANZ_PM.Value = iAnzPM
            ANZ_PZ.Value = iAnzPZ
            ANZ_PO.Value = iAnzPO

        Catch myException As Exception
            Dim STR As New StackTrace
            Dim X As New Fehlermeldung(STR, myException, False, "")
        Finally
            CMD.Dispose()
        End Try

        ' Runs after Finally, so focus returns to OZANZ even when loading failed.
        OZANZ.Focus()
    End Sub

End Class
