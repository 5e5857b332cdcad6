' Shows or hides the form's progress bar UPB, resetting it to zero with a caller-given maximum and
' a fill style chosen by UPB_WiN.
Imports iBS
Imports iBS.Base
Imports iBS.ENTW.iBS
Imports iBS.Values
Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Printing
Imports Infragistics.Win.UltraWinEditors
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports System.Data.OleDb


Partial Class KASEU020
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Methods "

    Private Sub L_PB_ANZ(ART As String, V_MAX As Integer)
        ' Only ART = "AUS" hides the bar; any other value resets and shows it.
        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Maximum = V_MAX
            ' When UPB_WiN is False, the themed fill is made transparent so the UPB_FARBE_V and
            ' UPB_FARBE_H colours show instead.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            ' With Step 1 each step advances the bar by one of V_MAX units.
            UPB.Step = 1
        End If

    End Sub

#End Region

End Class
