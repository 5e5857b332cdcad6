' Lets the user pick one of four preset color schemes for the form's data grids, then gives the
' form's other fields and function-key buttons fixed colors. L_STANDARD describes a dialog in
' ASKText through GL.UFModule.PutItemID, calls ASK, and branches on the DollarStatus value that
' ASK leaves behind. A status above 4 ends the method with nothing changed. Each color is first
' split into red, green and blue form-level fields, and those fields then feed Color.FromArgb with
' alpha 255 for the control, so after each block the fields and the control match. A second ASK
' call confirms the change and names the current DD_USER value.
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports iBSWindowsControls2.iBSWindowsControls2
Partial Public Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs two dialogs around a block of color assignments: the first picks the grid scheme and
    ''' the second only reports the result. Grid colors depend on the choice. Every color set after
    ''' the End If is the same whichever scheme was picked. Those colors are also applied when
    ''' DollarStatus comes back as a value the branches don't test, such as 0 or a negative number.
    ''' </summary>
    Private Sub L_STANDARD()
        ' für die Grid-Bereiche:
        ASKText = ""
        ' T0 to T5 carry the dialog's text lines and B0 to B5 its button labels; only T0 and B0 to
        ' B4 are filled, and the rest are passed as empty strings.
        GL.UFModule.PutItemID(ASKText, "T0", "Wahl der Standarfarben der Grids [Datenraster]:")
        GL.UFModule.PutItemID(ASKText, "T1", "")
        GL.UFModule.PutItemID(ASKText, "T2", "")
        GL.UFModule.PutItemID(ASKText, "T3", "")
        GL.UFModule.PutItemID(ASKText, "T4", "")
        GL.UFModule.PutItemID(ASKText, "T5", "")
        ' B0 to B3 follow the branch order below, and the branch comments tie status 2 to the blue
        ' scheme and status 3 to grey/grey, which are the second and third labels, so the status
        ' lines up with the button position plus one.
        GL.UFModule.PutItemID(ASKText, "B0", "Gelb/Grün")
        GL.UFModule.PutItemID(ASKText, "B1", "Grau/Blau")
        GL.UFModule.PutItemID(ASKText, "B2", "Grau/Grau")
        GL.UFModule.PutItemID(ASKText, "B3", "Pink/Rosa")
        GL.UFModule.PutItemID(ASKText, "B4", "Abbruch")
        GL.UFModule.PutItemID(ASKText, "B5", "")
        GL.UFModule.PutItemID(ASKText, "BI", "!")
        ' Cleared first so that, if ASK leaves it unchanged, no branch is selected and the code
        ' falls through to the fixed colors.
        DollarStatus = 0
        ' ASK reports the choice only through the shared DollarStatus field, which the tests below
        ' read, so nothing may change that field between this call and the If.
        ASK()
        ' Any status above 4, which lines up with the fifth label 'Abbruch', returns before any
        ' field or control is touched and without the confirmation dialog.
        If DollarStatus > 4 Then
            Exit Sub
        End If

        ' Yellow/green scheme: black text everywhere, pale yellow 255,255,220 behind GRID1_Z1,
        ' GRID1_Z2 and GRID2_Z2, and pale green 204,255,204 behind GRID1_Z3, GRID2_Z1 and PVANZ.
        If DollarStatus = 1 Then
            poanz_farbe_v1r = 0
            poanz_farbe_v1g = 0
            poanz_farbe_v1b = 0
            ' Alpha is always 255, so every color is fully opaque; FromArgb(255, 0, 0, 0) gives
            ' opaque black, 0xFF000000. FromArgb throws ArgumentException for a component outside
            ' 0 to 255, and every literal in this method stays inside that range.
            GRID1_Z1.ForeColor = Color.FromArgb(255, poanz_farbe_v1r, poanz_farbe_v1g, poanz_farbe_v1b)
            ' The components go into the fields first and the fields are what FromArgb reads, so
            ' any later code that reads these fields sees the scheme just applied.
            poanz_farbe_h1r = 255
            poanz_farbe_h1g = 255
            poanz_farbe_h1b = 220
            ' Worked example: FromArgb(255, 255, 255, 220) packs to 0xFFFFFFDC; only blue is below
            ' full strength, which gives the pale yellow.
            GRID1_Z1.BackColor = Color.FromArgb(255, poanz_farbe_h1r, poanz_farbe_h1g, poanz_farbe_h1b)

            poanz_farbe_v2r = 0
            poanz_farbe_v2g = 0
            poanz_farbe_v2b = 0
            GRID1_Z2.ForeColor = Color.FromArgb(255, poanz_farbe_v2r, poanz_farbe_v2g, poanz_farbe_v2b)
            poanz_farbe_h2r = 255
            poanz_farbe_h2g = 255
            poanz_farbe_h2b = 220
            GRID1_Z2.BackColor = Color.FromArgb(255, poanz_farbe_h2r, poanz_farbe_h2g, poanz_farbe_h2b)

            poanz_farbe_v3r = 0
            poanz_farbe_v3g = 0
            poanz_farbe_v3b = 0
            GRID1_Z3.ForeColor = Color.FromArgb(255, poanz_farbe_v3r, poanz_farbe_v3g, poanz_farbe_v3b)
            ' In every scheme GRID1_Z3 is the one GRID1 zone whose background differs from the
            ' other two; here it is pale green.
            poanz_farbe_h3r = 204
            poanz_farbe_h3g = 255
            poanz_farbe_h3b = 204
            GRID1_Z3.BackColor = Color.FromArgb(255, poanz_farbe_h3r, poanz_farbe_h3g, poanz_farbe_h3b)

            ' Across all four schemes, GRID2_Z1 takes the same background as GRID1_Z3, while
            ' GRID2_Z2 matches GRID1_Z1 and GRID1_Z2; keep these pairs equal when editing a
            ' scheme.
            ekanz_farbe_v1r = 0
            ekanz_farbe_v1g = 0
            ekanz_farbe_v1b = 0
            GRID2_Z1.ForeColor = Color.FromArgb(255, ekanz_farbe_v1r, ekanz_farbe_v1g, ekanz_farbe_v1b)
            ekanz_farbe_h1r = 204
            ekanz_farbe_h1g = 255
            ekanz_farbe_h1b = 204
            GRID2_Z1.BackColor = Color.FromArgb(255, ekanz_farbe_h1r, ekanz_farbe_h1g, ekanz_farbe_h1b)

            ekanz_farbe_v2r = 0
            ekanz_farbe_v2g = 0
            ekanz_farbe_v2b = 0
            GRID2_Z2.ForeColor = Color.FromArgb(255, ekanz_farbe_v2r, ekanz_farbe_v2g, ekanz_farbe_v2b)
            ekanz_farbe_h2r = 255
            ekanz_farbe_h2g = 255
            ekanz_farbe_h2b = 220
            GRID2_Z2.BackColor = Color.FromArgb(255, ekanz_farbe_h2r, ekanz_farbe_h2g, ekanz_farbe_h2b)

            ' für die 3. FELDER:
            tlanz_farbe_vr = 0
            ' GRID3_Z1 gets blue text on 240 grey with identical values in all four branches, so a
            ' change here must be repeated in each branch to stay uniform.
            tlanz_farbe_vg = 0
            tlanz_farbe_vb = 255
            GRID3_Z1.ForeColor = Color.FromArgb(255, tlanz_farbe_vr, tlanz_farbe_vg, tlanz_farbe_vb)
            tlanz_farbe_hr = 240
            tlanz_farbe_hg = 240
            tlanz_farbe_hb = 240
            GRID3_Z1.BackColor = Color.FromArgb(255, tlanz_farbe_hr, tlanz_farbe_hg, tlanz_farbe_hb)

            ' für das ständig aktutelle Feld:
            akt_zeile_vr = 0
            ' GRID_ZA keeps blue text on 230 grey in schemes 1 to 3; only the pink scheme gives it
            ' a different background.
            akt_zeile_vg = 0
            akt_zeile_vb = 255
            GRID_ZA.ForeColor = Color.FromArgb(255, akt_zeile_vr, akt_zeile_vg, akt_zeile_vb)
            akt_zeile_hr = 230
            akt_zeile_hg = 230
            akt_zeile_hb = 230
            GRID_ZA.BackColor = Color.FromArgb(255, akt_zeile_hr, akt_zeile_hg, akt_zeile_hb)

            ' für das Anzeigefeld der Gesamtzeilenzahl der Daten:
            saanz_farbe_vr = 0
            ' SAANZ text stays blue in every scheme, while its background follows the scheme's
            ' main shade: pale yellow here, 230 grey in schemes 2 and 3, and pink in scheme 4.
            saanz_farbe_vg = 0
            saanz_farbe_vb = 255
            SAANZ.ForeColor = Color.FromArgb(255, saanz_farbe_vr, saanz_farbe_vg, saanz_farbe_vb)
            saanz_farbe_hr = 255
            saanz_farbe_hg = 255
            saanz_farbe_hb = 220
            SAANZ.BackColor = Color.FromArgb(255, saanz_farbe_hr, saanz_farbe_hg, saanz_farbe_hb)

            ' für PVANZ:
            L_HOLE_SA()
            ' L_HOLE_SA is called in each of the four branches just before these lines, and not at
            ' all on the exit path. Only the PVANZ background is set; it always equals the
            ' GRID1_Z3 shade, and no control is recolored with it in this method.
            pvanz_farbe_hr = 204
            pvanz_farbe_hg = 255
            pvanz_farbe_hb = 204
        ElseIf DollarStatus = 2 Then   ' BLAU
            ' Grey/blue scheme: 230 grey behind GRID1_Z1, GRID1_Z2 and GRID2_Z2, and light blue
            ' 140,220,255 behind GRID1_Z3, GRID2_Z1 and PVANZ.
            poanz_farbe_v1r = 0
            poanz_farbe_v1g = 0
            poanz_farbe_v1b = 0
            GRID1_Z1.ForeColor = Color.FromArgb(255, poanz_farbe_v1r, poanz_farbe_v1g, poanz_farbe_v1b)
            poanz_farbe_h1r = 230
            poanz_farbe_h1g = 230
            poanz_farbe_h1b = 230
            GRID1_Z1.BackColor = Color.FromArgb(255, poanz_farbe_h1r, poanz_farbe_h1g, poanz_farbe_h1b)

            poanz_farbe_v2r = 0
            poanz_farbe_v2g = 0
            poanz_farbe_v2b = 0
            GRID1_Z2.ForeColor = Color.FromArgb(255, poanz_farbe_v2r, poanz_farbe_v2g, poanz_farbe_v2b)
            poanz_farbe_h2r = 230
            poanz_farbe_h2g = 230
            poanz_farbe_h2b = 230
            GRID1_Z2.BackColor = Color.FromArgb(255, poanz_farbe_h2r, poanz_farbe_h2g, poanz_farbe_h2b)

            poanz_farbe_v3r = 0
            poanz_farbe_v3g = 0
            poanz_farbe_v3b = 0
            GRID1_Z3.ForeColor = Color.FromArgb(255, poanz_farbe_v3r, poanz_farbe_v3g, poanz_farbe_v3b)
            ' FromArgb(255, 140, 220, 255) packs to 0xFF8CDCFF, the light blue shared by the three
            ' accent areas of this scheme.
            poanz_farbe_h3r = 140
            poanz_farbe_h3g = 220
            poanz_farbe_h3b = 255
            GRID1_Z3.BackColor = Color.FromArgb(255, poanz_farbe_h3r, poanz_farbe_h3g, poanz_farbe_h3b)

            ekanz_farbe_v1r = 0
            ekanz_farbe_v1g = 0
            ekanz_farbe_v1b = 0
            GRID2_Z1.ForeColor = Color.FromArgb(255, ekanz_farbe_v1r, ekanz_farbe_v1g, ekanz_farbe_v1b)
            ekanz_farbe_h1r = 140
            ekanz_farbe_h1g = 220
            ekanz_farbe_h1b = 255
            GRID2_Z1.BackColor = Color.FromArgb(255, ekanz_farbe_h1r, ekanz_farbe_h1g, ekanz_farbe_h1b)

            ekanz_farbe_v2r = 0
            ekanz_farbe_v2g = 0
            ekanz_farbe_v2b = 0
            GRID2_Z2.ForeColor = Color.FromArgb(255, ekanz_farbe_v2r, ekanz_farbe_v2g, ekanz_farbe_v2b)
            ekanz_farbe_h2r = 230
            ekanz_farbe_h2g = 230
            ekanz_farbe_h2b = 230
            GRID2_Z2.BackColor = Color.FromArgb(255, ekanz_farbe_h2r, ekanz_farbe_h2g, ekanz_farbe_h2b)

            ' für die 3. FELDER:
            tlanz_farbe_vr = 0
            tlanz_farbe_vg = 0
            tlanz_farbe_vb = 255
            GRID3_Z1.ForeColor = Color.FromArgb(255, tlanz_farbe_vr, tlanz_farbe_vg, tlanz_farbe_vb)
            tlanz_farbe_hr = 240
            tlanz_farbe_hg = 240
            tlanz_farbe_hb = 240
            GRID3_Z1.BackColor = Color.FromArgb(255, tlanz_farbe_hr, tlanz_farbe_hg, tlanz_farbe_hb)

            ' für das ständig aktutelle Feld:
            akt_zeile_vr = 0
            akt_zeile_vg = 0
            akt_zeile_vb = 255
            GRID_ZA.ForeColor = Color.FromArgb(255, akt_zeile_vr, akt_zeile_vg, akt_zeile_vb)
            akt_zeile_hr = 230
            akt_zeile_hg = 230
            akt_zeile_hb = 230
            GRID_ZA.BackColor = Color.FromArgb(255, akt_zeile_hr, akt_zeile_hg, akt_zeile_hb)

            ' für das Anzeigefeld der Gesamtzeilenzahl der Daten:
            saanz_farbe_vr = 0
            saanz_farbe_vg = 0
            saanz_farbe_vb = 255
            SAANZ.ForeColor = Color.FromArgb(255, saanz_farbe_vr, saanz_farbe_vg, saanz_farbe_vb)
            ' In this scheme SAANZ switches from pale yellow to 230 grey, the same as GRID_ZA.
            saanz_farbe_hr = 230
            saanz_farbe_hg = 230
            saanz_farbe_hb = 230
            SAANZ.BackColor = Color.FromArgb(255, saanz_farbe_hr, saanz_farbe_hg, saanz_farbe_hb)

            ' für PVANZ:
            L_HOLE_SA()
            pvanz_farbe_hr = 140
            pvanz_farbe_hg = 220
            pvanz_farbe_hb = 255
        ElseIf DollarStatus = 3 Then  ' GRAU/GRAU
            ' Grey/grey scheme: 230 grey for GRID1_Z1, GRID1_Z2 and GRID2_Z2, and a lighter 250
            ' grey for GRID1_Z3, GRID2_Z1 and PVANZ; text colors are as in the other branches.
            poanz_farbe_v1r = 0
            poanz_farbe_v1g = 0
            poanz_farbe_v1b = 0
            GRID1_Z1.ForeColor = Color.FromArgb(255, poanz_farbe_v1r, poanz_farbe_v1g, poanz_farbe_v1b)
            poanz_farbe_h1r = 230
            poanz_farbe_h1g = 230
            poanz_farbe_h1b = 230
            GRID1_Z1.BackColor = Color.FromArgb(255, poanz_farbe_h1r, poanz_farbe_h1g, poanz_farbe_h1b)

            poanz_farbe_v2r = 0
            poanz_farbe_v2g = 0
            poanz_farbe_v2b = 0
            GRID1_Z2.ForeColor = Color.FromArgb(255, poanz_farbe_v2r, poanz_farbe_v2g, poanz_farbe_v2b)
            poanz_farbe_h2r = 230
            poanz_farbe_h2g = 230
            poanz_farbe_h2b = 230
            GRID1_Z2.BackColor = Color.FromArgb(255, poanz_farbe_h2r, poanz_farbe_h2g, poanz_farbe_h2b)

            poanz_farbe_v3r = 0
            poanz_farbe_v3g = 0
            poanz_farbe_v3b = 0
            GRID1_Z3.ForeColor = Color.FromArgb(255, poanz_farbe_v3r, poanz_farbe_v3g, poanz_farbe_v3b)
            ' 250 is lighter than the 230 of the first two zones, so GRID1_Z3 still stands apart
            ' in the all-grey scheme.
            poanz_farbe_h3r = 250
            poanz_farbe_h3g = 250
            poanz_farbe_h3b = 250
            GRID1_Z3.BackColor = Color.FromArgb(255, poanz_farbe_h3r, poanz_farbe_h3g, poanz_farbe_h3b)

            ekanz_farbe_v1r = 0
            ekanz_farbe_v1g = 0
            ekanz_farbe_v1b = 0
            GRID2_Z1.ForeColor = Color.FromArgb(255, ekanz_farbe_v1r, ekanz_farbe_v1g, ekanz_farbe_v1b)
            ekanz_farbe_h1r = 250
            ekanz_farbe_h1g = 250
            ekanz_farbe_h1b = 250
            GRID2_Z1.BackColor = Color.FromArgb(255, ekanz_farbe_h1r, ekanz_farbe_h1g, ekanz_farbe_h1b)

            ekanz_farbe_v2r = 0
            ekanz_farbe_v2g = 0
            ekanz_farbe_v2b = 0
            GRID2_Z2.ForeColor = Color.FromArgb(255, ekanz_farbe_v2r, ekanz_farbe_v2g, ekanz_farbe_v2b)
            ekanz_farbe_h2r = 230
            ekanz_farbe_h2g = 230
            ekanz_farbe_h2b = 230
            GRID2_Z2.BackColor = Color.FromArgb(255, ekanz_farbe_h2r, ekanz_farbe_h2g, ekanz_farbe_h2b)

            ' für die 3. FELDER:
            tlanz_farbe_vr = 0
            tlanz_farbe_vg = 0
            tlanz_farbe_vb = 255
            GRID3_Z1.ForeColor = Color.FromArgb(255, tlanz_farbe_vr, tlanz_farbe_vg, tlanz_farbe_vb)
            tlanz_farbe_hr = 240
            tlanz_farbe_hg = 240
            tlanz_farbe_hb = 240
            GRID3_Z1.BackColor = Color.FromArgb(255, tlanz_farbe_hr, tlanz_farbe_hg, tlanz_farbe_hb)

            ' für das ständig aktutelle Feld:
            akt_zeile_vr = 0
            akt_zeile_vg = 0
            akt_zeile_vb = 255
            GRID_ZA.ForeColor = Color.FromArgb(255, akt_zeile_vr, akt_zeile_vg, akt_zeile_vb)
            akt_zeile_hr = 230
            akt_zeile_hg = 230
            akt_zeile_hb = 230
            GRID_ZA.BackColor = Color.FromArgb(255, akt_zeile_hr, akt_zeile_hg, akt_zeile_hb)

            ' für das Anzeigefeld der Gesamtzeilenzahl der Daten:
            saanz_farbe_vr = 0
            saanz_farbe_vg = 0
            saanz_farbe_vb = 255
            SAANZ.ForeColor = Color.FromArgb(255, saanz_farbe_vr, saanz_farbe_vg, saanz_farbe_vb)
            saanz_farbe_hr = 230
            saanz_farbe_hg = 230
            saanz_farbe_hb = 230
            SAANZ.BackColor = Color.FromArgb(255, saanz_farbe_hr, saanz_farbe_hg, saanz_farbe_hb)

            ' für PVANZ:
            L_HOLE_SA()
            pvanz_farbe_hr = 250
            pvanz_farbe_hg = 250
            pvanz_farbe_hb = 250
        ElseIf DollarStatus = 4 Then
            ' Pink scheme: 255,128,255 for GRID1_Z1, GRID1_Z2, GRID2_Z2, GRID_ZA and SAANZ, and
            ' 255,128,192 for GRID1_Z3, GRID2_Z1 and PVANZ.
            poanz_farbe_v1r = 0
            poanz_farbe_v1g = 0
            poanz_farbe_v1b = 0
            GRID1_Z1.ForeColor = Color.FromArgb(255, poanz_farbe_v1r, poanz_farbe_v1g, poanz_farbe_v1b)
            poanz_farbe_h1r = 255
            poanz_farbe_h1g = 128
            poanz_farbe_h1b = 255
            GRID1_Z1.BackColor = Color.FromArgb(255, poanz_farbe_h1r, poanz_farbe_h1g, poanz_farbe_h1b)

            poanz_farbe_v2r = 0
            poanz_farbe_v2g = 0
            poanz_farbe_v2b = 0
            GRID1_Z2.ForeColor = Color.FromArgb(255, poanz_farbe_v2r, poanz_farbe_v2g, poanz_farbe_v2b)
            poanz_farbe_h2r = 255
            poanz_farbe_h2g = 128
            poanz_farbe_h2b = 255
            GRID1_Z2.BackColor = Color.FromArgb(255, poanz_farbe_h2r, poanz_farbe_h2g, poanz_farbe_h2b)

            poanz_farbe_v3r = 0
            poanz_farbe_v3g = 0
            poanz_farbe_v3b = 0
            GRID1_Z3.ForeColor = Color.FromArgb(255, poanz_farbe_v3r, poanz_farbe_v3g, poanz_farbe_v3b)
            ' FromArgb(255, 255, 128, 192) packs to 0xFFFF80C0, slightly less blue than the
            ' 0xFFFF80FF of the first two zones.
            poanz_farbe_h3r = 255
            poanz_farbe_h3g = 128
            poanz_farbe_h3b = 192
            GRID1_Z3.BackColor = Color.FromArgb(255, poanz_farbe_h3r, poanz_farbe_h3g, poanz_farbe_h3b)

            ekanz_farbe_v1r = 0
            ekanz_farbe_v1g = 0
            ekanz_farbe_v1b = 0
            GRID2_Z1.ForeColor = Color.FromArgb(255, ekanz_farbe_v1r, ekanz_farbe_v1g, ekanz_farbe_v1b)
            ekanz_farbe_h1r = 255
            ekanz_farbe_h1g = 128
            ekanz_farbe_h1b = 192
            GRID2_Z1.BackColor = Color.FromArgb(255, ekanz_farbe_h1r, ekanz_farbe_h1g, ekanz_farbe_h1b)

            ekanz_farbe_v2r = 0
            ekanz_farbe_v2g = 0
            ekanz_farbe_v2b = 0
            GRID2_Z2.ForeColor = Color.FromArgb(255, ekanz_farbe_v2r, ekanz_farbe_v2g, ekanz_farbe_v2b)
            ekanz_farbe_h2r = 255
            ekanz_farbe_h2g = 128
            ekanz_farbe_h2b = 255
            GRID2_Z2.BackColor = Color.FromArgb(255, ekanz_farbe_h2r, ekanz_farbe_h2g, ekanz_farbe_h2b)

            ' für die 3. FELDER:
            tlanz_farbe_vr = 0
            tlanz_farbe_vg = 0
            tlanz_farbe_vb = 255
            GRID3_Z1.ForeColor = Color.FromArgb(255, tlanz_farbe_vr, tlanz_farbe_vg, tlanz_farbe_vb)
            tlanz_farbe_hr = 240
            tlanz_farbe_hg = 240
            tlanz_farbe_hb = 240
            GRID3_Z1.BackColor = Color.FromArgb(255, tlanz_farbe_hr, tlanz_farbe_hg, tlanz_farbe_hb)

            ' für das ständig aktutelle Feld:
            akt_zeile_vr = 0
            akt_zeile_vg = 0
            akt_zeile_vb = 255
            GRID_ZA.ForeColor = Color.FromArgb(255, akt_zeile_vr, akt_zeile_vg, akt_zeile_vb)
            ' This branch alone changes GRID_ZA's background; the other three leave it at 230
            ' grey.
            akt_zeile_hr = 255
            akt_zeile_hg = 128
            akt_zeile_hb = 255
            GRID_ZA.BackColor = Color.FromArgb(255, akt_zeile_hr, akt_zeile_hg, akt_zeile_hb)

            ' für das Anzeigefeld der Gesamtzeilenzahl der Daten:
            saanz_farbe_vr = 0
            saanz_farbe_vg = 0
            saanz_farbe_vb = 255
            SAANZ.ForeColor = Color.FromArgb(255, saanz_farbe_vr, saanz_farbe_vg, saanz_farbe_vb)
            ' SAANZ takes the same pink as GRID_ZA and the first two GRID1 zones.
            saanz_farbe_hr = 255
            saanz_farbe_hg = 128
            saanz_farbe_hb = 255
            SAANZ.BackColor = Color.FromArgb(255, saanz_farbe_hr, saanz_farbe_hg, saanz_farbe_hb)

            ' für PVANZ:
            L_HOLE_SA()
            pvanz_farbe_hr = 255
            pvanz_farbe_hg = 128
            pvanz_farbe_hb = 192

        End If

        ' für Feld_akt:
        farbe_akt_vr = 0
        ' Everything from here on is independent of the chosen scheme and also runs when
        ' DollarStatus matched no branch; FELD_AKT gets blue text on cyan 179,255,255.
        farbe_akt_vg = 0
        farbe_akt_vb = 255
        FELD_AKT.ForeColor = Color.FromArgb(255, farbe_akt_vr, farbe_akt_vg, farbe_akt_vb)
        farbe_akt_hr = 179
        farbe_akt_hg = 255
        farbe_akt_hb = 255
        FELD_AKT.BackColor = Color.FromArgb(255, farbe_akt_hr, farbe_akt_hg, farbe_akt_hb)

        ' für den in farbig dargestellten Anzeiger 'Feld_anz':
        farbe_anz_vr = 0
        ' FELD_ANZ shows blue text on pure white, 255,255,255.
        farbe_anz_vg = 0
        farbe_anz_vb = 255
        FELD_ANZ.ForeColor = Color.FromArgb(255, farbe_anz_vr, farbe_anz_vg, farbe_anz_vb)
        farbe_anz_hr = 255
        farbe_anz_hg = 255
        farbe_anz_hb = 255
        FELD_ANZ.BackColor = Color.FromArgb(255, farbe_anz_hr, farbe_anz_hg, farbe_anz_hb)

        ' für Watchfield:
        farbe_wif_vr = 0
        ' FELD_WIF gets black text on a light violet 206,206,255.
        farbe_wif_vg = 0
        farbe_wif_vb = 0
        FELD_WIF.ForeColor = Color.FromArgb(255, farbe_wif_vr, farbe_wif_vg, farbe_wif_vb)
        farbe_wif_hr = 206
        farbe_wif_hg = 206
        farbe_wif_hb = 255
        FELD_WIF.BackColor = Color.FromArgb(255, farbe_wif_hr, farbe_wif_hg, farbe_wif_hb)

        ' für Feld PROGR-Name:
        farbe_pro_vr = 0
        ' FELD_PRO uses black on 224 grey.
        farbe_pro_vg = 0
        farbe_pro_vb = 0
        FELD_PRO.ForeColor = Color.FromArgb(255, farbe_pro_vr, farbe_pro_vg, farbe_pro_vb)
        farbe_pro_hr = 224
        farbe_pro_hg = 224
        farbe_pro_hb = 224
        FELD_PRO.BackColor = Color.FromArgb(255, farbe_pro_hr, farbe_pro_hg, farbe_pro_hb)

        ' für das Textfeld Notizen:
        farbe_notiz_vr = 0
        ' FELD_NOTIZ uses black on 255,255,180, a yellow somewhat stronger than the grids'
        ' 255,255,220.
        farbe_notiz_vg = 0
        farbe_notiz_vb = 0
        FELD_NOTIZ.ForeColor = Color.FromArgb(255, farbe_notiz_vr, farbe_notiz_vg, farbe_notiz_vb)
        farbe_notiz_hr = 255
        farbe_notiz_hg = 255
        farbe_notiz_hb = 180
        FELD_NOTIZ.BackColor = Color.FromArgb(255, farbe_notiz_hr, farbe_notiz_hg, farbe_notiz_hb)

        ' für HINT (Zahl - letzte Änderung):
        farbe_hil_vr = 0
        ' FELD_HIL shows blue text on 200 grey, the same background as FELD_HIR below.
        farbe_hil_vg = 0
        farbe_hil_vb = 255
        FELD_HIL.ForeColor = Color.FromArgb(255, farbe_hil_vr, farbe_hil_vg, farbe_hil_vb)
        farbe_hil_hr = 200
        farbe_hil_hg = 200
        farbe_hil_hb = 200
        FELD_HIL.BackColor = Color.FromArgb(255, farbe_hil_hr, farbe_hil_hg, farbe_hil_hb)

        ' für HINT (ROT - letzter Status):
        farbe_hir_vr = 250
        ' FELD_HIR puts red 250,0,0 text on 200 grey, while FELD_HIS further down reverses this
        ' with black text on that same red.
        farbe_hir_vg = 0
        farbe_hir_vb = 0
        FELD_HIR.ForeColor = Color.FromArgb(255, farbe_hir_vr, farbe_hir_vg, farbe_hir_vb)
        farbe_hir_hr = 200
        farbe_hir_hg = 200
        farbe_hir_hb = 200
        FELD_HIR.BackColor = Color.FromArgb(255, farbe_hir_hr, farbe_hir_hg, farbe_hir_hb)

        ' für HINT (geld - Fortschrittsanzeige:
        farbe_hig_vr = 255
        ' FELD_HIG is the only field with a light foreground: yellow 255,255,80 on 190 grey.
        farbe_hig_vg = 255
        farbe_hig_vb = 80
        FELD_HIG.ForeColor = Color.FromArgb(255, farbe_hig_vr, farbe_hig_vg, farbe_hig_vb)
        farbe_hig_hr = 190
        farbe_hig_hg = 190
        farbe_hig_hb = 190
        FELD_HIG.BackColor = Color.FromArgb(255, farbe_hig_hr, farbe_hig_hg, farbe_hig_hb)

        ' für HINT (rot - Anzeige d.Status:
        farbe_his_vr = 0
        farbe_his_vg = 0
        farbe_his_vb = 0
        FELD_HIS.ForeColor = Color.FromArgb(255, farbe_his_vr, farbe_his_vg, farbe_his_vb)
        ' A red background with black text; FELD_HIS is the only field whose background is a
        ' saturated color.
        farbe_his_hr = 250
        farbe_his_hg = 0
        farbe_his_hb = 0
        FELD_HIS.BackColor = Color.FromArgb(255, farbe_his_hr, farbe_his_hg, farbe_his_hb)

        ' für OZANZ:
        ozanz_farbe_vr = 0
        ' OZANZ gets navy 0,0,128 text on a near-white 245 grey.
        ozanz_farbe_vg = 0
        ozanz_farbe_vb = 128
        OZANZ.ForeColor = Color.FromArgb(255, ozanz_farbe_vr, ozanz_farbe_vg, ozanz_farbe_vb)
        ozanz_farbe_hr = 245
        ozanz_farbe_hg = 245
        ozanz_farbe_hb = 245
        OZANZ.BackColor = Color.FromArgb(255, ozanz_farbe_hr, ozanz_farbe_hg, ozanz_farbe_hb)

        ' für F7-Taste:
        f7_farbe_vr = 0
        ' F7_TASTE and F8_TASTE share black on 192 grey; F12_TASTE below is set apart with
        ' 255,128,128.
        f7_farbe_vg = 0
        f7_farbe_vb = 0
        F7_TASTE.ForeColor = Color.FromArgb(255, f7_farbe_vr, f7_farbe_vg, f7_farbe_vb)
        f7_farbe_hr = 192
        f7_farbe_hg = 192
        f7_farbe_hb = 192
        F7_TASTE.BackColor = Color.FromArgb(255, f7_farbe_hr, f7_farbe_hg, f7_farbe_hb)

        ' für F8-Taste:
        f8_farbe_vr = 0
        f8_farbe_vg = 0
        f8_farbe_vb = 0
        F8_TASTE.ForeColor = Color.FromArgb(255, f8_farbe_vr, f8_farbe_vg, f8_farbe_vb)
        f8_farbe_hr = 192
        f8_farbe_hg = 192
        f8_farbe_hb = 192
        F8_TASTE.BackColor = Color.FromArgb(255, f8_farbe_hr, f8_farbe_hg, f8_farbe_hb)

        ' für F12_TASTE-Farben
        f12_farbe_vr = 0
        f12_farbe_vg = 0
        f12_farbe_vb = 0
        F12_TASTE.ForeColor = Color.FromArgb(255, f12_farbe_vr, f12_farbe_vg, f12_farbe_vb)
        f12_farbe_hr = 255
        f12_farbe_hg = 128
        f12_farbe_hb = 128
        F12_TASTE.BackColor = Color.FromArgb(255, f12_farbe_hr, f12_farbe_hg, f12_farbe_hb)

        ' für das Statusfeld:
        status_farbe_vr = 0
        ' FELD_STATUS and FELD_UPB share dark blue 0,64,128 text on 192 grey.
        status_farbe_vg = 64
        status_farbe_vb = 128
        FELD_STATUS.ForeColor = Color.FromArgb(255, status_farbe_vr, status_farbe_vg, status_farbe_vb)
        status_farbe_hr = 192
        status_farbe_hg = 192
        status_farbe_hb = 192
        FELD_STATUS.BackColor = Color.FromArgb(255, status_farbe_hr, status_farbe_hg, status_farbe_hb)

        ' für das UPB-Feld:
        upb_farbe_vr = 0
        upb_farbe_vg = 64
        upb_farbe_vb = 128
        FELD_UPB.ForeColor = Color.FromArgb(255, upb_farbe_vr, upb_farbe_vg, upb_farbe_vb)
        upb_farbe_hr = 192
        upb_farbe_hg = 192
        upb_farbe_hb = 192
        FELD_UPB.BackColor = Color.FromArgb(255, upb_farbe_hr, upb_farbe_hg, upb_farbe_hb)

        ' Reset so that the confirmation dialog is built from scratch and no item from the scheme
        ' dialog carries over.
        ASKText = ""
        ' The message includes DD_USER.Value and asks for OK to save, yet no save call appears in
        ' this method; when it returns, the new values sit only in the fields and on the controls.
        GL.UFModule.PutItemID(ASKText, "T0", "Die Standardfarben für '" & DD_USER.Value & "' sind neu eingestellt worden!")
        GL.UFModule.PutItemID(ASKText, "T1", "Zum Speichern-->OK drücken.")
        GL.UFModule.PutItemID(ASKText, "T2", "")
        GL.UFModule.PutItemID(ASKText, "T3", "")
        GL.UFModule.PutItemID(ASKText, "T4", "")
        GL.UFModule.PutItemID(ASKText, "T5", "")
        ' OK is the only labelled button; the other button slots and text lines T2 to T5 are
        ' passed as empty strings.
        GL.UFModule.PutItemID(ASKText, "B0", "OK")
        GL.UFModule.PutItemID(ASKText, "B1", "")
        GL.UFModule.PutItemID(ASKText, "B2", "")
        GL.UFModule.PutItemID(ASKText, "B3", "")
        GL.UFModule.PutItemID(ASKText, "B4", "")
        GL.UFModule.PutItemID(ASKText, "B5", "")
        GL.UFModule.PutItemID(ASKText, "BI", "I")
        ' DollarStatus is reset again, but nothing after ASK reads it, so the answer to this
        ' dialog does not change what has already been applied.
        DollarStatus = 0
        ASK()

    End Sub
End Class
