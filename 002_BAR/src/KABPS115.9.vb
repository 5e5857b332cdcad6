' Sets up the KA_UEB grid when its layout initializes: hot-tracked cells show dark blue on light
' blue, column headers are hidden, and only the "bez" column stays visible. That column gets a
' fixed width, left alignment and colors from BAR_Global, and is placed first. Any exception goes
' to GL.Fehlermeldung with the current stack trace.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win


Partial Public Class KABPS115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub KA_UEB_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KA_UEB.InitializeLayout
        Try
            '--------------- Kopfdaten Bildschirm ------------------------------------
            Dim band As UltraGridBand = e.Layout.Bands(0)

            KA_UEB.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            KA_UEB.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False

            For Each column As UltraGridColumn In band.Columns
                '---- Gemeinsame Attribute aller Felder
                column.Header.Appearance.TextVAlign = VAlign.Middle
                column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                column.CellAppearance.TextVAlign = VAlign.Middle

                ' Keys are compared in lowercase, so "BEZ" matches here; every other column is
                ' hidden.
                Select Case column.Key.ToLower
                    Case "bez"
                        column.Header.Caption = ""
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.Width = 100
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        column.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else

                        column.Hidden = True
                End Select

            Next

            ' Starts at -1 and is incremented before use, so the first positioned column gets
            ' position 0.
            Dim Spaltenzähler As Integer = -1

            Spaltenzähler = Spaltenzähler + 1
            ' If the band has no "BEZ" column, this lookup throws and ends in the Catch below.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Spaltenzähler

        Catch ex As Exception
            Dim theStack As New StackTrace
            Dim ge = New GL.Fehlermeldung(theStack, ex, False, "")
        End Try
    End Sub


End Class
