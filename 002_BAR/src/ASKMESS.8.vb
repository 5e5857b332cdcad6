' Sets up the DD_ART drop-down grid so that only its BEZ column shows, in a single group without
' headers, and empty rows fill the list area. Entering and leaving the control swaps its colours
' between the active and display pairs. Each value change is copied into ART_300.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class ASKMESS
    Inherits System.Windows.Forms.Form


    Private Sub DD_ART_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_ART.InitializeLayout
        ' Counts the visible columns placed so far; only BEZ increments it, so BEZ lands at
        ' visible position 0.
        Dim i As Integer = 0
        Try


            Dim band As UltraGridBand = e.Layout.Bands(0)
            band.LevelCount = 1
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            band.ColHeadersVisible = False

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            e.Layout.EmptyRowSettings.ShowEmptyRows = True


            For Each c In band.Columns
                c.CellActivation = UltraWinGrid.Activation.NoEdit
                c.Group = band.Groups("T1")
                ' Keys are compared in lower case, so a column keyed BEZ matches here; every other
                ' column is hidden.
                Select Case c.Key.ToLower
                    Case "bez"
                        c.Header.Caption = ""
                        c.Header.ToolTipText = "ArtRechnung... ."
                        c.Width = 200

                        c.Header.Appearance.TextHAlign = HAlign.Center
                        c.Header.Appearance.BackColor = HeaderFarbe

                        c.CellAppearance.TextHAlign = HAlign.Center
                        c.CellAppearance.ForeColor = OZANZ_FARBE_V
                        c.CellAppearance.BackColor = OZANZ_FARBE_H

                        c.AllowRowFiltering = DefaultableBoolean.True
                        c.Level = 0

                        band.Columns("BEZ").Header.VisiblePosition = i
                        i += 1
                    Case Else
                        c.Hidden = True
                End Select
            Next


        Catch ex As Exception
            ' A layout error is reported through Fehlermeldung with a stack trace that carries
            ' file and line information; any settings applied before the failure stay in place.
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False)

        End Try
    End Sub

    Private Sub DD_ART_Enter(sender As Object, e As EventArgs) Handles DD_ART.Enter
        DD_ART.Appearance.ForeColor = FARBE_AKT_V
        DD_ART.Appearance.BackColor = FARBE_AKT_H
    End Sub

    Private Sub DD_ART_Leave(sender As Object, e As EventArgs) Handles DD_ART.Leave
        DD_ART.Appearance.ForeColor = FARBE_ANZ_V
        DD_ART.Appearance.BackColor = FARBE_ANZ_H
    End Sub

    Private Sub DD_ART_ValueChanged(sender As Object, e As EventArgs) Handles DD_ART.ValueChanged
        ' ART_300 is overwritten on every change, so it always holds the latest value of the
        ' drop-down.
        ART_300 = DD_ART.Value
    End Sub
End Class
