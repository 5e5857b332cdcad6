' Part of the KAL603 form that moves focus away from H_KATALOG by keyboard and resets its look
' when it loses focus.
Partial Public Class KAL603
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vom Windows Form-Designer generierter Code"

#End Region

    '******************************************************************************************************
    'Allgemeine Segmente
    '******************************************************************************************************


    '******************************************************************************************************
    'Spezielle Segmente
    '******************************************************************************************************
    Private Sub H_KATALOG_KeyDown(sender As Object, e As KeyEventArgs) Handles H_KATALOG.KeyDown
        ' KeyValue holds the Windows key code: Enter (13), Tab (9) and Down (40) jump to CB_PDF,
        ' Up (38) returns to H_LEISTUNG, and Left, Right, Page Down, Home and End are caught but
        ' do nothing.
        Select Case e.KeyValue
            Case 13
                CB_PDF.Focus()
            Case 37     'Links
            Case 38     'nach oben
                H_LEISTUNG.Focus()
            Case 39
            Case 40     'nach unten
                CB_PDF.Focus()
            Case 34
            Case 36
            Case 35
            Case 9
                CB_PDF.Focus()
        End Select


    End Sub
    Private Sub H_KATALOG_Leave(sender As System.Object, e As System.EventArgs) Handles H_KATALOG.Leave
        ' On leaving, the colours are set to FARBE_ANZ_V and FARBE_ANZ_H, the status text is
        ' emptied and Refresh repaints the form.
        H_KATALOG.Appearance.ForeColor = FARBE_ANZ_V
        H_KATALOG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

    End Sub
End Class
