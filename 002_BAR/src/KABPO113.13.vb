' Handles double-click, row activation and row resizing on the OZANZ grid. Double-click and row
' activation both read the active row's "OZ" cell into OZAktuell, split it with KAS113_LSHIFT_REF
' into the shared G_ fields, then pass it to L_ANZ_OZ. The tsm_POLI check decides which handler
' does this: double-click only when checked, activation only when unchecked. Double-click also
' toggles the row's expansion, and resizing stores the row height in ozanz_zh.
Imports CYLARIA.ENTW.iBS
Imports GL.GLModule

Partial Friend Class KABPO113
    Inherits iBSForm

    Private Sub OZANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OZANZ.MouseDoubleClick
        ' The first double-click after a row-region scroll is consumed: the flag is cleared and
        ' nothing else runs.
        If AfterRowRegionScroll Then
            AfterRowRegionScroll = False
            Exit Sub
        End If
        If Me.tsm_POLI.Checked Then
            If Me.OZANZ.ActiveRow Is Nothing Then Exit Sub
            Try
                ' AufsetzenMit takes the clicked column's key only for these five keys; any other
                ' column leaves it unchanged.
                Select Case Me.OZANZ.ActiveCell.Column.Key
                    Case "LVM_"
                        AufsetzenMit = "LVM_"
                    Case "DIM_"
                        AufsetzenMit = "DIM_"
                    Case "PART"
                        AufsetzenMit = "PART"
                    Case "EP__"
                        AufsetzenMit = "EP__"
                    Case "KURZ"
                        AufsetzenMit = "KURZ"
                End Select
            Catch ex As Exception
                ' Reached when ActiveCell is Nothing, so "LVM_" is used.
                AufsetzenMit = "LVM_"
            End Try
            'mit den Werten der angeklickten Zelle aufsetzen

            Try
                OZAktuell = iBSStr(Me.OZANZ.ActiveRow.Cells("OZ").Value)
                KAS113_LSHIFT_REF(OZAktuell, _
                                  G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, _
                                  G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' An empty G_POS after the split overrides the column choice with "KURZ".
                If G_POS = "" Then
                    AufsetzenMit = "KURZ"
                End If
            Catch ex As Exception
                ' A failed read or split returns before L_ANZ_OZ and before the row is toggled.
                Exit Sub
            End Try
            L_ANZ_OZ(OZAktuell)
        End If
        ' Expansion is toggled whether or not tsm_POLI is checked.
        If Me.OZANZ.ActiveRow Is Nothing Then Exit Sub
        If Me.OZANZ.ActiveRow.Expanded = True Then
            OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow)
        Else
            OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow)
        End If

    End Sub

    Private Sub OZANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterRowActivate
        If Me.tsm_POLI.Checked = True Then Exit Sub

        If nichts_machen Then
            Exit Sub
        End If
        If Me.OZANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If
        If Not Me.OZANZ.Enabled Then
            Exit Sub
        End If

        Try
            OZAktuell = iBSStr(Me.OZANZ.ActiveRow.Cells("OZ").Value)
            KAS113_LSHIFT_REF(OZAktuell, _
                              G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, _
                              G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        Catch ex As Exception
            ' On failure a collapsed row is expanded, and L_ANZ_OZ still runs with whatever
            ' OZAktuell holds.
            If (Me.OZANZ.ActiveRow.Expanded = True) Then
            Else
                Me.OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow)
            End If
        End Try
        L_ANZ_OZ(OZAktuell)
    End Sub

    Private Sub OZANZ_AfterRowResize(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles OZANZ.AfterRowResize
        ' Resizes are not recorded while StartMerker is set.
        If StartMerker Then Exit Sub
        ozanz_zh = iBSInt(e.Row.Height)
        iBS_SetStatusText(ozanz_zh)
    End Sub

End Class
