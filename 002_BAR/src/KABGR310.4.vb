Partial Class KABGR310

    ''' <summary>
    ''' Draws the points of dtKOORDINATEN (metres) as a closed figure into PiBo, 10 pixels to the
    ''' metre: x0 is the pixel of X = 0 (moved by tsb_LI and tsb_RE), y0 the pixel of Y = BHOEHE.
    ''' The menu chooses the grid (Raster pixels), the axis steps (X05/X10, Y05/Y10), the colour of
    ''' the axes (Strichfarbe), the pen (Stift 1 red, 2 blue, 3 green, 4 black, 5 yellow), the fill
    ''' colour, the labels of the points (Koordinatenlegende) and the subtitle GR310_Fläche.
    ''' </summary>
    Private Sub L_GRAFIK()
        If dtKOORDINATEN Is Nothing OrElse dtKOORDINATEN.Rows.Count < 2 Then Exit Sub
        Const PIXEL As Integer = 10
        Dim basis As Decimal = iBSDec(BHOEHE.Value)
        Dim bild As New Bitmap(Math.Max(PiBo.Width, 1), Math.Max(PiBo.Height, 1))
        Dim achse As Color = Color.Black
        For Each tsm As ToolStripMenuItem In New ToolStripMenuItem() {tsm_STFAR_01, tsm_STFAR_02, tsm_STFAR_03}
            If tsm.Checked Then achse = tsm.BackColor
        Next
        Dim fuellung As Color = Color.Beige
        For Each tsm As ToolStripMenuItem In New ToolStripMenuItem() {tsm_FUELL_01, tsm_FUELL_02, tsm_FUELL_03, tsm_FUELL_04}
            If tsm.Checked Then fuellung = tsm.BackColor
        Next
        Dim stiftFarbe As Color = New Color() {Color.Red, Color.Blue, Color.Green, Color.Black, Color.Yellow}(Math.Min(Math.Max(Stift, 1), 5) - 1)

        Dim punkte(dtKOORDINATEN.Rows.Count - 1) As PointF
        For i As Integer = 0 To dtKOORDINATEN.Rows.Count - 1
            punkte(i) = New PointF(x0 + CSng(iBSDec(dtKOORDINATEN.Rows(i)("X"))) * PIXEL,
                                   y0 - CSng(iBSDec(dtKOORDINATEN.Rows(i)("Y")) - basis) * PIXEL)
        Next

        Using g As Graphics = Graphics.FromImage(bild), achsStift As New Pen(achse), figur As New Pen(stiftFarbe, 2)
            g.Clear(Color.White)
            If tsm_RASTER.Checked Then
                For x As Integer = x0 Mod Raster To bild.Width Step Raster
                    g.DrawLine(Pens.Gainsboro, x, 0, x, bild.Height)
                Next
                For y As Integer = y0 Mod Raster To bild.Height Step Raster
                    g.DrawLine(Pens.Gainsboro, 0, y, bild.Width, y)
                Next
            End If
            If tsm_FUELL.Checked Then
                Using pinsel As New SolidBrush(fuellung)
                    g.FillPolygon(pinsel, punkte)
                End Using
            End If
            g.DrawLine(achsStift, 0, y0, bild.Width, y0)
            g.DrawLine(achsStift, x0, 0, x0, bild.Height)
            Using schrift As New SolidBrush(achse)
                Dim schrittX As Integer = If(tsm_X05.Checked, 5, 10)
                Dim schrittY As Integer = If(tsm_Y05.Checked, 5, 10)
                For m As Integer = 0 To (bild.Width - x0) \ PIXEL Step schrittX
                    g.DrawString(m.ToString(), Font, schrift, x0 + m * PIXEL, y0 + 2)
                Next
                For m As Integer = schrittY To y0 \ PIXEL Step schrittY
                    g.DrawString((basis + m).ToString("0"), Font, schrift, Math.Max(x0 - 30, 0), y0 - m * PIXEL - 6)
                Next
            End Using
            g.DrawPolygon(figur, punkte)
            If tsm_LEGENDE.Checked Then
                For i As Integer = 0 To punkte.Length - 1
                    g.DrawString("P" & (i + 1) & " (" & iBSDec(dtKOORDINATEN.Rows(i)("X")).ToString("0.00") & "; " &
                                 iBSDec(dtKOORDINATEN.Rows(i)("Y")).ToString("0.00") & ")", Font, Brushes.Black, punkte(i))
                Next
            End If
            If tsm_HINWEIS.Checked Then
                g.DrawString(GR310_Fläche, New Font(Font, FontStyle.Bold), Brushes.Black, 4, 4)
            End If
        End Using

        If PiBo.Image IsNot Nothing Then PiBo.Image.Dispose()
        PiBo.Image = bild
    End Sub

End Class
