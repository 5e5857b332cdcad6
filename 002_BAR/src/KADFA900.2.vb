' Lets the user choose foreground and background colours for a set of FELD_ fields, the OZANZ
' control and the controls GRID1_Z1 to GRID1_Z3, and keeps each chosen colour as a triple of
' integer fields. Every button handler follows the same round trip. It copies its stored red,
' green and blue values into the class-level scratch fields _r, _g and _b, passes them by
' reference to L_FARBE, writes the results back to its triple, and then repaints its control with
' alpha fixed at 255. L_FARBE presets a ColorDialog with the incoming colour and returns at once
' on cancel. Otherwise it derives the components from the text form of the picked Color, either
' from a known basic colour name or by parsing the A=, R=, G= and B= parts.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
Imports Infragistics.Win.UltraWinGrid.WordWriter
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.UltraPivotGrid
Imports CYLARIA.ENTW.iBS

Partial Public Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents IBSLabel3 As iBSLabel

#Region "Farbauswahl"
    ''' <summary>
    ''' The three arguments are read as the starting colour and overwritten with the picked one.
    ''' Because they are ByRef, callers pass their scratch fields and must copy the results back
    ''' themselves afterwards.
    ''' </summary>
    Private Sub L_FARBE(ByRef _r As Integer, ByRef _g As Integer, ByRef _b As Integer)
        Dim _zeich As String = ""

        ' Opacity is forced to 255 here, so the dialog always opens on an opaque version of the
        ' stored colour.
        ColorDialog1.Color = Color.FromArgb(255, _r, _g, _b)

        ' Only OK continues. On Cancel the ByRef arguments are left exactly as passed, so the
        ' caller writes back and repaints its previous colour.
        If ColorDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
        Else
            Exit Sub
        End If

        ' Color.ToString yields "Color [Name]" for a named colour and "Color [A=255, R=12, G=34,
        ' B=56]" for one built from components. The parsing below relies on these two shapes. _rgb
        ' and _a are class fields, so they keep the last values after the call.
        _rgb = ColorDialog1.Color.ToString

        ' _a first holds the position of "A=" and is reused further down for the alpha value
        ' itself.
        _a = _rgb.IndexOf("A=")
        ' No "A=" means the dialog returned a named colour. Only the sixteen basic names below are
        ' mapped by name. Any other name is read from the colour's R, G and B components.
        If _a = -1 Then
            '---> Den Standardfarben kann KEINE Transparez zugewiesen werden
            _a = 255
            If _rgb = "Color [Red]" Then
                _r = 255
                _g = 0
                _b = 0
            ElseIf _rgb = "Color [Yellow]" Then
                _r = 255
                _g = 255
                _b = 0
            ElseIf _rgb = "Color [Aqua]" Then
                _r = 0
                _g = 255
                _b = 255
            ElseIf _rgb = "Color [Fuchsia]" Then
                _r = 255
                _g = 0
                _b = 255
            ElseIf _rgb = "Color [Lime]" Then
                _r = 0
                _g = 255
                _b = 0
            ElseIf _rgb = "Color [Green]" Then
                _r = 0
                _g = 128
                _b = 0
            ElseIf _rgb = "Color [Teal]" Then
                _r = 0
                _g = 128
                _b = 128
            ElseIf _rgb = "Color [Maroon]" Then
                _r = 128
                _g = 0
                _b = 0
            ElseIf _rgb = "Color [Blue]" Then
                _r = 0
                _g = 0
                _b = 255
            ElseIf _rgb = "Color [Purple]" Then
                _r = 128
                _g = 0
                _b = 128
            ElseIf _rgb = "Color [Navy]" Then
                _r = 0
                _g = 0
                _b = 128
            ElseIf _rgb = "Color [Black]" Then
                _r = 0
                _g = 0
                _b = 0
            ElseIf _rgb = "Color [Olive]" Then
                _r = 128
                _g = 128
                _b = 0
            ElseIf _rgb = "Color [Gray]" Then
                _r = 128
                _g = 128
                _b = 128
            ElseIf _rgb = "Color [Silver]" Then
                _r = 192
                _g = 192
                _b = 192
            ElseIf _rgb = "Color [White]" Then
                _r = 255
                _g = 255
                _b = 255
            Else
                _r = ColorDialog1.Color.R
                _g = ColorDialog1.Color.G
                _b = ColorDialog1.Color.B
            End If
        Else
            ' Alpha is read as the three characters after "A=". With "A=255, R=…" this gives
            ' "255". The value stays in _a only; none of the callers in this region reads it.
            _zeich = _rgb.Substring(_a + 2, 3)
            _a = CInt(_zeich)
            ' _r is first the index of "R=" and then the component value. For "R=7, G=…" the three
            ' characters are "7, ", and trimming commas and spaces leaves "7". For "R=12, G" the
            ' slice "12," becomes "12".
            _r = _rgb.IndexOf("R=")
            _zeich = _rgb.Substring(_r + 2, 3)
            _r = CInt(_zeich.Trim(","c, " "c))
            ' Same three-character slice and trim for green. For "G=34, B" the slice "34," becomes
            ' "34".
            _g = _rgb.IndexOf("G=")
            _zeich = _rgb.Substring(_g + 2, 3)
            _g = CInt(_zeich.Trim(","c, " "c))
            ' Blue is the last component, followed only by "]", so fewer than three characters may
            ' remain after "B=". With "B=255]" the slice is "255". With "B=5]" only "5]" is left,
            ' so Substring with length 3 throws and the Catch retries with length 2.
            _b = _rgb.IndexOf("B=")
            Try
                _zeich = _rgb.Substring(_b + 2, 3)
            Catch ex As Exception
                _zeich = _rgb.Substring(_b + 2, 2)
            Finally
            End Try
            ' Removes the closing bracket picked up by the shorter slices. For example, "12]"
            ' becomes 12 and "5]" becomes 5.
            _b = CInt(_zeich.Trim("]"c))
        End If

    End Sub

    ''' <summary>
    ''' The stored farbe_akt_v triple must be loaded before the call so the dialog opens on the
    ''' current colour. Copying back after the call is what makes the choice persist for the next
    ''' click.
    ''' </summary>
    Private Sub B_AKT_V_Click(sender As Object, e As EventArgs) Handles B_AKT_V.Click
        _r = farbe_akt_vr
        _g = farbe_akt_vg
        _b = farbe_akt_vb
        L_FARBE(_r, _g, _b)
        farbe_akt_vr = _r
        farbe_akt_vg = _g
        farbe_akt_vb = _b
        ' The alpha is always 255 here, so any transparency picked in the dialog is not applied to
        ' the field.
        FELD_AKT.ForeColor = Color.FromArgb(255, _r, _g, _b)

    End Sub

    ''' <summary>
    ''' Handlers ending in _H repeat the round trip with the h triple and set BackColor instead of
    ''' ForeColor.
    ''' </summary>
    Private Sub B_AKT_H_Click(sender As Object, e As EventArgs) Handles B_AKT_H.Click
        _r = farbe_akt_hr
        _g = farbe_akt_hg
        _b = farbe_akt_hb
        L_FARBE(_r, _g, _b)
        farbe_akt_hr = _r
        farbe_akt_hg = _g
        farbe_akt_hb = _b
        FELD_AKT.BackColor = Color.FromArgb(255, _r, _g, _b)
    End Sub

    ''' <summary>
    ''' FELD_ANZ uses the farbe_anz_v triple for its text colour and the farbe_anz_h triple in the
    ''' next handler for its background.
    ''' </summary>
    Private Sub B_ANZ_V_Click(sender As Object, e As EventArgs) Handles B_ANZ_V.Click
        _r = farbe_anz_vr
        _g = farbe_anz_vg
        _b = farbe_anz_vb
        L_FARBE(_r, _g, _b)
        farbe_anz_vr = _r
        farbe_anz_vg = _g
        farbe_anz_vb = _b
        FELD_ANZ.ForeColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    Private Sub B_ANZ_H_Click(sender As Object, e As EventArgs) Handles B_ANZ_H.Click
        _r = farbe_anz_hr
        _g = farbe_anz_hg
        _b = farbe_anz_hb
        L_FARBE(_r, _g, _b)
        farbe_anz_hr = _r
        farbe_anz_hg = _g
        farbe_anz_hb = _b
        FELD_ANZ.BackColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    ''' <summary>
    ''' FELD_WIF follows the same pattern with the farbe_wif_v and farbe_wif_h triples.
    ''' </summary>
    Private Sub B_WIF_V_Click(sender As Object, e As EventArgs) Handles B_WIF_V.Click
        _r = farbe_wif_vr
        _g = farbe_wif_vg
        _b = farbe_wif_vb
        L_FARBE(_r, _g, _b)
        farbe_wif_vr = _r
        farbe_wif_vg = _g
        farbe_wif_vb = _b
        FELD_WIF.ForeColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    Private Sub B_WIF_H_Click(sender As Object, e As EventArgs) Handles B_WIF_H.Click
        _r = farbe_wif_hr
        _g = farbe_wif_hg
        _b = farbe_wif_hb
        L_FARBE(_r, _g, _b)
        farbe_wif_hr = _r
        farbe_wif_hg = _g
        farbe_wif_hb = _b
        FELD_WIF.BackColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    ''' <summary>
    ''' FELD_PRO uses the farbe_pro_v and farbe_pro_h triples for text and background.
    ''' </summary>
    Private Sub B_PRO_V_Click(sender As Object, e As EventArgs) Handles B_PRO_V.Click
        _r = farbe_pro_vr
        _g = farbe_pro_vg
        _b = farbe_pro_vb
        L_FARBE(_r, _g, _b)
        farbe_pro_vr = _r
        farbe_pro_vg = _g
        farbe_pro_vb = _b
        FELD_PRO.ForeColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    Private Sub B_PRO_H_Click(sender As Object, e As EventArgs) Handles B_PRO_H.Click
        _r = farbe_pro_hr
        _g = farbe_pro_hg
        _b = farbe_pro_hb
        L_FARBE(_r, _g, _b)
        farbe_pro_hr = _r
        farbe_pro_hg = _g
        farbe_pro_hb = _b
        FELD_PRO.BackColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    ''' <summary>
    ''' FELD_NOTIZ keeps its text and background colours in the farbe_notiz_v and farbe_notiz_h
    ''' triples.
    ''' </summary>
    Private Sub B_NOTIZ_V_Click(sender As Object, e As EventArgs) Handles B_NOTIZ_V.Click
        _r = farbe_notiz_vr
        _g = farbe_notiz_vg
        _b = farbe_notiz_vb
        L_FARBE(_r, _g, _b)
        farbe_notiz_vr = _r
        farbe_notiz_vg = _g
        farbe_notiz_vb = _b
        FELD_NOTIZ.ForeColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    Private Sub B_NOTIZ_H_Click(sender As Object, e As EventArgs) Handles B_NOTIZ_H.Click
        _r = farbe_notiz_hr
        _g = farbe_notiz_hg
        _b = farbe_notiz_hb
        L_FARBE(_r, _g, _b)
        farbe_notiz_hr = _r
        farbe_notiz_hg = _g
        farbe_notiz_hb = _b
        FELD_NOTIZ.BackColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    ''' <summary>
    ''' FELD_HIL uses the farbe_hil triples. FELD_HIR, FELD_HIG and FELD_HIS below follow the same
    ''' scheme with their own triples.
    ''' </summary>
    Private Sub B_HIL_V_Click(sender As Object, e As EventArgs) Handles B_HIL_V.Click
        _r = farbe_hil_vr
        _g = farbe_hil_vg
        _b = farbe_hil_vb
        L_FARBE(_r, _g, _b)
        farbe_hil_vr = _r
        farbe_hil_vg = _g
        farbe_hil_vb = _b
        FELD_HIL.ForeColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    Private Sub B_HIL_H_Click(sender As Object, e As EventArgs) Handles B_HIL_H.Click
        _r = farbe_hil_hr
        _g = farbe_hil_hg
        _b = farbe_hil_hb
        L_FARBE(_r, _g, _b)
        farbe_hil_hr = _r
        farbe_hil_hg = _g
        farbe_hil_hb = _b
        FELD_HIL.BackColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    ''' <summary>
    ''' Text colour of FELD_HIR comes from the farbe_hir_v triple. Because _r, _g and _b are shared,
    ''' they still hold this colour until another handler runs.
    ''' </summary>
    Private Sub B_HIR_V_Click(sender As Object, e As EventArgs) Handles B_HIR_V.Click
        _r = farbe_hir_vr
        _g = farbe_hir_vg
        _b = farbe_hir_vb
        L_FARBE(_r, _g, _b)
        farbe_hir_vr = _r
        farbe_hir_vg = _g
        farbe_hir_vb = _b
        FELD_HIR.ForeColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    Private Sub B_HIR_H_Click(sender As Object, e As EventArgs) Handles B_HIR_H.Click
        _r = farbe_hir_hr
        _g = farbe_hir_hg
        _b = farbe_hir_hb
        L_FARBE(_r, _g, _b)
        farbe_hir_hr = _r
        farbe_hir_hg = _g
        farbe_hir_hb = _b
        FELD_HIR.BackColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    ''' <summary>
    ''' FELD_HIG uses the farbe_hig_v triple for text here and the farbe_hig_h triple for its
    ''' background in the following handler.
    ''' </summary>
    Private Sub B_HIG_V_Click(sender As Object, e As EventArgs) Handles B_HIG_V.Click
        _r = farbe_hig_vr
        _g = farbe_hig_vg
        _b = farbe_hig_vb
        L_FARBE(_r, _g, _b)
        farbe_hig_vr = _r
        farbe_hig_vg = _g
        farbe_hig_vb = _b
        FELD_HIG.ForeColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    Private Sub B_HIG_H_Click(sender As Object, e As EventArgs) Handles B_HIG_H.Click
        _r = farbe_hig_hr
        _g = farbe_hig_hg
        _b = farbe_hig_hb
        L_FARBE(_r, _g, _b)
        farbe_hig_hr = _r
        farbe_hig_hg = _g
        farbe_hig_hb = _b
        FELD_HIG.BackColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    ''' <summary>
    ''' FELD_HIS follows the same round trip with the farbe_his_v and farbe_his_h triples.
    ''' </summary>
    Private Sub B_HIS_V_Click(sender As Object, e As EventArgs) Handles B_HIS_V.Click
        _r = farbe_his_vr
        _g = farbe_his_vg
        _b = farbe_his_vb
        L_FARBE(_r, _g, _b)
        farbe_his_vr = _r
        farbe_his_vg = _g
        farbe_his_vb = _b
        FELD_HIS.ForeColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    Private Sub B_HIS_H_Click(sender As Object, e As EventArgs) Handles B_HIS_H.Click
        _r = farbe_his_hr
        _g = farbe_his_hg
        _b = farbe_his_hb
        L_FARBE(_r, _g, _b)
        farbe_his_hr = _r
        farbe_his_hg = _g
        farbe_his_hb = _b
        FELD_HIS.BackColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    ''' <summary>
    ''' OZANZ keeps its colours in triples named with a leading ozanz_ prefix rather than farbe_,
    ''' but the round trip is identical.
    ''' </summary>
    Private Sub B_OZANZ_V_Click(sender As Object, e As EventArgs) Handles B_OZANZ_V.Click
        _r = ozanz_farbe_vr
        _g = ozanz_farbe_vg
        _b = ozanz_farbe_vb
        L_FARBE(_r, _g, _b)
        ozanz_farbe_vr = _r
        ozanz_farbe_vg = _g
        ozanz_farbe_vb = _b
        OZANZ.ForeColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    Private Sub B_OZANZ_H_Click(sender As Object, e As EventArgs) Handles B_OZANZ_H.Click
        _r = ozanz_farbe_hr
        _g = ozanz_farbe_hg
        _b = ozanz_farbe_hb
        L_FARBE(_r, _g, _b)
        ozanz_farbe_hr = _r
        ozanz_farbe_hg = _g
        ozanz_farbe_hb = _b
        OZANZ.BackColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    ''' <summary>
    ''' The grid row controls use the poanz_farbe triples, numbered 1 to 3 to match GRID1_Z1 to
    ''' GRID1_Z3. The v triples set text colour and the h triples set background.
    ''' </summary>
    Private Sub B_GRID1_Z1_V_Click(sender As Object, e As EventArgs) Handles B_GRID1_Z1_V.Click
        _r = poanz_farbe_v1r
        _g = poanz_farbe_v1g
        _b = poanz_farbe_v1b
        L_FARBE(_r, _g, _b)
        poanz_farbe_v1r = _r
        poanz_farbe_v1g = _g
        poanz_farbe_v1b = _b
        GRID1_Z1.ForeColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    Private Sub B_GRID1_Z1_H_Click(sender As Object, e As EventArgs) Handles B_GRID1_Z1_H.Click
        _r = poanz_farbe_h1r
        _g = poanz_farbe_h1g
        _b = poanz_farbe_h1b
        L_FARBE(_r, _g, _b)
        poanz_farbe_h1r = _r
        poanz_farbe_h1g = _g
        poanz_farbe_h1b = _b
        GRID1_Z1.BackColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    ''' <summary>
    ''' Second row, GRID1_Z2, uses the poanz_farbe_v2 triple for text and the poanz_farbe_h2 triple
    ''' for background.
    ''' </summary>
    Private Sub B_GRID1_Z2_V_Click(sender As Object, e As EventArgs) Handles B_GRID1_Z2_V.Click
        _r = poanz_farbe_v2r
        _g = poanz_farbe_v2g
        _b = poanz_farbe_v2b
        L_FARBE(_r, _g, _b)
        poanz_farbe_v2r = _r
        poanz_farbe_v2g = _g
        poanz_farbe_v2b = _b
        GRID1_Z2.ForeColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    Private Sub B_GRID1_Z2_H_Click(sender As Object, e As EventArgs) Handles B_GRID1_Z2_H.Click
        _r = poanz_farbe_h2r
        _g = poanz_farbe_h2g
        _b = poanz_farbe_h2b
        L_FARBE(_r, _g, _b)
        poanz_farbe_h2r = _r
        poanz_farbe_h2g = _g
        poanz_farbe_h2b = _b
        GRID1_Z2.BackColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    ''' <summary>
    ''' Third row, GRID1_Z3, text colour, taken from the poanz_farbe_v3 triple.
    ''' </summary>
    Private Sub B_GRID1_Z3_V_Click(sender As Object, e As EventArgs) Handles B_GRID1_Z3_V.Click
        _r = poanz_farbe_v3r
        _g = poanz_farbe_v3g
        _b = poanz_farbe_v3b
        L_FARBE(_r, _g, _b)
        poanz_farbe_v3r = _r
        poanz_farbe_v3g = _g
        poanz_farbe_v3b = _b
        GRID1_Z3.ForeColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    ''' <summary>
    ''' Third row background, taken from the poanz_farbe_h3 triple. On Cancel it repaints with the
    ''' unchanged stored colour, as every handler here does.
    ''' </summary>
    Private Sub B_GRID1_Z3_H_Click(sender As Object, e As EventArgs) Handles B_GRID1_Z3_H.Click
        _r = poanz_farbe_h3r
        _g = poanz_farbe_h3g
        _b = poanz_farbe_h3b
        L_FARBE(_r, _g, _b)
        poanz_farbe_h3r = _r
        poanz_farbe_h3g = _g
        poanz_farbe_h3b = _b
        GRID1_Z3.BackColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
#End Region '---> Farbauswahl


End Class
