' Handles focus colours, status hints and keyboard navigation for the DD_KTR dropdown and the
' CE_ANR entry field. Entering either field disables OZANZ, highlights it and shows a hint.
' Leaving restores display colours and clears the hint. Leaving DD_KTR also calls L_HOLE_AR, and
' leaving CE_ANR replaces a zero value with "001".
Imports System.Windows.Forms
Imports GL

Partial Public Class KABTM305
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Felder vom Designer ankoppeln"

    ''' <summary>
    ''' Both Enter handlers call this, so OZANZ is disabled whenever either field gets focus;
    ''' nothing here turns it back on.
    ''' </summary>
    Private Sub L_SCHALTEN()
        OZANZ.Enabled = False
    End Sub

    Private Sub DD_KTR_Enter(sender As Object, e As System.EventArgs) Handles DD_KTR.Enter
        L_SCHALTEN()

        DD_KTR.ForeColor = FARBE_AKT_V
        DD_KTR.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Wählen Sie den Kostenträger [Kostenträger = '0' ist der Hauptauftrag].")
    End Sub

    Private Sub DD_KTR_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_KTR.KeyDown

        ' Windows key codes: 38 is Up, 40 is Down and 13 is Enter; cases with no statements do
        ' nothing.
        Select Case (e.KeyValue)

            Case 38    'hoch
                DD_KTR.Focus()
            Case 40  'runter
                CE_ANR.Focus()
            Case 39    'rechte Maustaste
            Case 37    'linke Maustaste
            Case 34    'bild unten
            Case 36    'pos1
            Case 35    'ende
            Case 13
                CE_ANR.Focus()
            Case 127

        End Select
    End Sub

    Private Sub DD_KTR_Leave(sender As Object, e As System.EventArgs) Handles DD_KTR.Leave
        DD_KTR.ForeColor = FARBE_ANZ_V
        DD_KTR.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        L_HOLE_AR()
    End Sub

    Private Sub CE_ANR_Enter(sender As Object, e As System.EventArgs) Handles CE_ANR.Enter
        L_SCHALTEN()

        CE_ANR.ForeColor = FARBE_AKT_V
        CE_ANR.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Nummer der Abschlagsrechnung...")
        Me.Refresh()

    End Sub

    Private Sub CE_ANR_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CE_ANR.KeyDown

        Select Case (e.KeyValue)


            Case 38    'hoch
                DD_KTR.Focus()
            Case 40  'runter
                ' Down and Enter click B_ANR directly, so its handler runs from the keyboard
                ' without the button taking focus first.
                B_ANR.PerformClick()
            Case 39    'rechte Maustaste
            Case 37    'linke Maustaste
            Case 34    'bild unten
            Case 36    'pos1
            Case 13
                B_ANR.PerformClick()
            Case 35    'ende

        End Select
    End Sub

    Private Sub CE_ANR_Leave(sender As Object, e As System.EventArgs) Handles CE_ANR.Leave
        ' While StartMerker is True, the whole leave handling is skipped, including the "001"
        ' default.
        If StartMerker = True Then Exit Sub
        CE_ANR.ForeColor = FARBE_ANZ_V
        CE_ANR.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()


        ' Any value that iBSInt turns into 0 becomes "001".
        If iBSInt(CE_ANR.Value) = 0 Then
            CE_ANR.Value = "001"
        End If

    End Sub

#End Region

End Class
