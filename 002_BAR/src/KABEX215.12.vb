' Fills a detail panel for the row activated in the ROANZ grid. It takes the row's OZ and passes
' it to KAS113_LSHIFT_REF. It then reads the matching KABPOS record, with KZ_STUFE false, into
' dtKABPOS_REF. Unit price, quantity and text go into the display fields, and L_ANZ_NO and
' L_ZEIGE_TL finish the panel. A scroll of the grid sets ScrollenAktiv, so the next row activation
' is ignored once.
Imports GL

Partial Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '------------------------------------------------------------------------------------
    ' Für das Suchen A-Drop
    '-----------------------------------------------------------------------------------

    Private Sub ROANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles ROANZ.AfterRowActivate
        Dim kommando As Odbc.OdbcCommand


        If ROANZ.ActiveRow Is Nothing Then Exit Sub
        ' The flag is consumed here, so only the first activation after a scroll is skipped.
        If ScrollenAktiv Then
            ScrollenAktiv = False
            Exit Sub
        End If

        If StartMerker Then Exit Sub

        ' Saubermachen
        ANZ_EP.Value = ""
        ANZ_LV.Value = ""
        LTANZ.Text = ""
        TL_FAK.Value = ""
        TLEKT.DataSource = Nothing

        ' Errors from reading the cell or from KAS113_LSHIFT_REF are swallowed, and the method
        ' goes on with whatever QUELL_OZ then holds.
        Try
            'A-Drop raus ziehen
            QUELL_OZ = iBSStr(ROANZ.ActiveRow.Cells("OZ").Value)
            KAS113.KAS113_LSHIFT_REF(QUELL_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)
            If REF_POS = "" Then Exit Sub 'raus bevor der Fehler kommt
        Catch ex As Exception
        End Try

        'Show PRANZ
        PRANZ.Show()
        LTANZ.Show()

        'Kommandoparameter löschen
        kommando = New Odbc.OdbcCommand
        kommando.Parameters.Clear()

        Try
            With kommando
                .Connection = cnnPGMKAIBS
                ' ODBC binds ? placeholders by position, so the parameters must be added in this
                ' exact order.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KZ_STUFE = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_REF
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = QUELL_OZ
                DBZugriff.MacheCmdParameterBool(kommando, "KZ_STUFE", False)
                .CommandType = CommandType.Text
            End With

            daKABPOS_REF.SelectCommand = kommando

            dtKABPOS_REF.Clear()
            ' A fresh table keeps Fill from appending to rows or schema left from the previous
            ' row.
            dtKABPOS_REF = New DataTable
            daKABPOS_REF.Fill(dtKABPOS_REF)

            If QUELL_OZ.ToLower.IndexOf("ht") >= 0 Then
                ' Sonderfall Hauptteil
                If dtKABPOS_REF.Rows.Count = 0 Then Exit Sub

            End If

        Catch ex As Exception
            ASKText = ""
            ' Only T0 and B0 are filled, which gives a one-line message with a single OK button.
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
            ' This runs on every exit from the Try or Catch, including each Exit Sub.
            If Not kommando Is Nothing Then kommando.Dispose() : kommando = Nothing
        End Try

        If dtKABPOS_REF.Rows.Count = 0 Then Exit Sub

        ' Einzelpreise
        ANZ_EP.Value = iBSDec(dtKABPOS_REF.Rows(0).Item("EP_KAL")).ToString("###,###,##0.00") & " €"
        ANZ_LV.Value = iBSDec(dtKABPOS_REF.Rows(0).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS_REF.Rows(0).Item("DIM")).Trim

        ' Langtext
        Dim LT As String
        Dim LTL As String

        LT = iBSStr(dtKABPOS_REF.Rows(0).Item("TEXT")).Trim
        LTL = iBSStr(dtKABPOS_REF.Rows(0).Item("LANG")).Trim

        ' The long text is appended after a blank line only when LANG is non-empty.
        If LTL = "" Then
            LTANZ.Text = LT
        Else
            LTANZ.Text = LT & vbCrLf & vbCrLf & LTL
        End If

        'Fortschreibnummer (FNR)
        L_ANZ_NO()

        L_ZEIGE_TL(QUELL_OZ)

    End Sub

    Private Sub ROANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles ROANZ.AfterRowRegionScroll
        ' This only sets the flag; ROANZ_AfterRowActivate reads it and resets it.
        ScrollenAktiv = True
    End Sub

End Class
