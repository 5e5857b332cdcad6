' Handles activation of a row in the RLANZ grid by choosing the project to read references from,
' syncing the REANZ grid to it, and splitting the row's OZ into level and position parts with
' KAS113_LSHIFT_REF. Rows without a position part, or whose OZ cannot be split, only toggle expand
' or collapse. Position rows show the POANZ and REANZ grids and load matching KABPOS rows into
' dtKABPOS_REF. Project and OZ are then passed on to L_ZEIGE_RTL.
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub RLANZ_AfterRowActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RLANZ.AfterRowActivate
        If RLANZ.ActiveRow Is Nothing Then Exit Sub

        iBS_SetStatusText("Referenzprojekt: " & PROJEKT_REF)

        Dim tmpstr As String = ""
        ' When rltre is False, the project comes from the row's PRNR cell and the first REANZ row
        ' whose POV matches it is activated; otherwise PROJEKT_REF is used.
        If rltre = False Then
            tmpstr = iBSStr(RLANZ.ActiveRow.Cells("PRNR").Value).Trim
            For Each tmp As Infragistics.Win.UltraWinGrid.UltraGridRow In REANZ.Rows
                If iBSStr(tmp.Cells("POV").Value) = tmpstr Then
                    tmp.Activated = True
                    Exit For
                End If
            Next tmp
        Else
            tmpstr = PROJEKT_REF
        End If

        Dim OZ As String = ""
        Try
            OZ = iBSStr(RLANZ.ActiveRow.Cells("OZ").Value)
            ' The REF_ fields are filled from OZ by reference, and an empty REF_POS marks a level
            ' row rather than a position.
            KAS113.KAS113_LSHIFT_REF(OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

            If REF_POS = "" Then
                If RLANZ.ActiveRow.Expanded Then
                    RLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                Else
                    RLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
                End If
                Exit Sub
            End If
        Catch ex As Exception
            If RLANZ.ActiveRow.Expanded Then
                RLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
            Else
                RLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
            End If
            Exit Sub
        End Try

        POANZ.Show()
        REANZ.Show()
        SUANZ.Hide()
        SUANZ.Height = 206
        SUANZ.Width = 342

        Dim cmdRef As New Odbc.OdbcCommand
        cmdRef.Parameters.Clear()
        Try
            cmdRef.Connection = cnnPGMKAIBS
            ' The query reads rows from the given OZ onward, compared as character text, with
            ' KZ_STUFE false.
            cmdRef.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND KZ_STUFE = ?"
            cmdRef.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdRef.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = tmpstr
            cmdRef.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
            DBZugriff.MacheCmdParameterBool(cmdRef, "KZ_STUFE", False)
            cmdRef.CommandType = CommandType.Text
            daKABPOS_REF.SelectCommand = cmdRef
            ' A fresh table keeps rows from an earlier selection out of the result.
            dtKABPOS_REF = New DataTable
            daKABPOS_REF.Fill(dtKABPOS_REF)
        Catch ex As Exception
            ASKText = ""
            ' ASKText is built from tagged items, with T0 as the message and B0 as the only
            ' button, and DollarStatus is reset before ASK shows it.
            PutItemID(ASKText, "T0", "Position/Stufe " & G_DROZ & " nicht gefunden" & " [Fehlstufe oder Neunummerierung?]!" & vbCrLf & "Wählen Sie bitte eine neue Position")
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
        Finally
            If cmdRef IsNot Nothing Then cmdRef.Dispose()
        End Try

        ' This still runs after a failed query.
        L_ZEIGE_RTL(tmpstr, OZ)

    End Sub

End Class
