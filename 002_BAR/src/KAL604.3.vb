' Handles keyboard navigation out of the H_KATALOG field and restores its display look when focus
' leaves it. Up arrow moves focus back to H_LEISTUNG; Down, Return and Tab move on to CB_PDF.
Imports iBSGLModule.iBSBaseClass
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit

Partial Public Class KAL604
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub H_KATALOG_KeyDown(sender As Object, e As KeyEventArgs) Handles H_KATALOG.KeyDown
        ' Home, End, Left, Right and PageDown have empty branches, so they fall through with no
        ' focus change.
        Select Case e.KeyValue
            Case 36 'Pos1
            Case 35 'End
            Case 37 'Pfeil links
            Case 39 'Pfeil rechts
            Case 34 'Pagen
            Case 38 'Pfeil oben
                H_LEISTUNG.Focus()
            Case 40 'Pfeil unten
                CB_PDF.Focus()
            Case 13 'Return
                CB_PDF.Focus()
            Case 9 'Tab
                CB_PDF.Focus()
            Case Else

        End Select

    End Sub

    Private Sub H_KATALOG_Leave(sender As Object, e As EventArgs) Handles H_KATALOG.Leave
        ' Resets the field to the FARBE_ANZ_V and FARBE_ANZ_H colours, then clears the status text
        ' and repaints the form.
        Me.H_KATALOG.Appearance.ForeColor = FARBE_ANZ_V
        Me.H_KATALOG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

End Class
