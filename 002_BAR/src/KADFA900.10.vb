' Saves the display and behaviour settings of the user chosen in DD_USER into that user's KAUSERZ
' row. L_SETZE_BE loads the row through ODBC into dtKAUSERZ, takes its DATEN string (or seeds
' defaults when no usable string exists), writes each setting into that string with PutItemID, and
' stores it back through daKAUSERZ.Update. While writing, it also updates the in-memory flags and
' values the running program uses, such as ZEBRA_EIN, TOOLTIP_EIN, Sprache,
' GLDLLVar.SuchzeileInGrid, PunktAnzahl, the UPB values and PDFVIEWER_USER. Any failure is passed
' to Fehlermeldung, and the command is disposed at the end.
Imports GL
Imports GL.iBSTextNum
Imports GL.iBSWindowsControls2
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports System.Windows.Forms.PrintDialog
Imports System.Drawing.Printing
Imports iBSWindowsControls2
Imports Infragistics.Win.FormattedLinkLabel

Partial Public Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Reads the user's current DATEN string, overlays the form's values as key/value items, and
    ''' writes it back, so keys set elsewhere in DATEN and not touched here keep their stored
    ''' values.
    ''' </summary>
    Private Sub L_SETZE_BE()
        ' Created outside the Try so that the Finally block can dispose it on both success and
        ' failure.
        Dim cmd As New Odbc.OdbcCommand

        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS

            ' ODBC binds "?" placeholders by position, not by name, so the single parameter added
            ' next fills the only placeholder whatever name it is given.
            cmd.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = DD_USER.Value

            cmd.CommandType = CommandType.Text

            ' Only the select command is assigned here; the later Update relies on whatever insert
            ' and update commands daKAUSERZ already has.
            daKAUSERZ.SelectCommand = cmd

            ' Clearing first makes Rows(0) below refer to the row fetched for this user rather
            ' than a row left over from an earlier fill.
            dtKAUSERZ.Clear()

            daKAUSERZ.Fill(dtKAUSERZ)

            ' LRET collects every setting as an item in one string, which ends up in the DATEN
            ' column.
            Dim LRET As String = ""
            Dim row As DataRow

            Try
                ' Throws when the query returned no row, or when DATEN holds DBNull, which cannot
                ' be assigned to a String; either case falls into the Catch that seeds defaults.
                LRET = dtKAUSERZ.Rows(0)("DATEN")

            Catch ex As Exception

                ' LRET is still at its initial value here, so these calls build a fresh settings
                ' string; every key seeded in this block except SUEIN is written again further
                ' down, so for a user without a stored string only SUEIN keeps its seeded value.
                PutItemID(LRET, "SUEIN", "F")
                PutItemID(LRET, "PDF", "T")
                PutItemID(LRET, "FARBE_AKT_VR", "0")
                PutItemID(LRET, "FARBE_AKT_VG", "0")
                PutItemID(LRET, "FARBE_AKT_VB", "255")
                PutItemID(LRET, "ZEBRA_EIN", "T")
                PutItemID(LRET, "TOOLTIP", "T")
                PutItemID(LRET, "TT_DELAY", "500")
                PutItemID(LRET, "SS_ZELLE", "3")
                PutItemID(LRET, "FRANZ", "F")

            End Try

            ' A user without a stored row gets a new blank row, so the DATEN and BENUTZER
            ' assignments at the end have a target, and Update will insert it rather than update
            ' it.
            If dtKAUSERZ.Rows.Count = 0 Then
                dtKAUSERZ.Rows.Add(dtKAUSERZ.NewRow())
            End If

            row = dtKAUSERZ.Rows(0)

            ' Each checkbox is stored as "T" or "F", and the matching runtime flag is set at the
            ' same time, so the change takes effect in the current session without a reload.
            If CB_ZEBRA_EIN.Checked = True Then
                PutItemID(LRET, "ZEBRA_EIN", "T")
                ZEBRA_EIN = True
            Else
                PutItemID(LRET, "ZEBRA_EIN", "F")
                ZEBRA_EIN = False
            End If

            If CB_TT.Checked = True Then
                PutItemID(LRET, "TOOLTIP", "T")
                TOOLTIP_EIN = True
            Else
                PutItemID(LRET, "TOOLTIP", "F")
                TOOLTIP_EIN = False
            End If

            ' The tooltip delay is written straight from the TT_DELAY control's value, replacing
            ' the default of 500 seeded for users without a stored string.
            PutItemID(LRET, "TT_DELAY", TT_DELAY.Value)

            If CB_FRANZ.Checked = True Then
                PutItemID(LRET, "FRANZ", "T")
                ' Checking CB_FRANZ switches the session language code to "F"; otherwise it is
                ' "D".
                Sprache = "F"

            Else
                PutItemID(LRET, "FRANZ", "F")
                Sprache = "D"
            End If

            '************************************************************

            If CB_AUTO.Checked = True Then
                ' CB_AUTO, PDF, WORD, TMP_LOE and CB_WV are only written to the settings string;
                ' this method sets no runtime variable for them.
                PutItemID(LRET, "CB_AUTO", "T")
            Else
                PutItemID(LRET, "CB_AUTO", "F")
            End If

            If CB_PDF.Checked = True Then
                PutItemID(LRET, "PDF", "T")
            Else
                PutItemID(LRET, "PDF", "F")
            End If

            If CB_WORD.Checked = True Then
                PutItemID(LRET, "WORD", "T")
            Else
                PutItemID(LRET, "WORD", "F")
            End If

            If CB_TMP.Checked = True Then
                PutItemID(LRET, "TMP_LOE", "T")
            Else
                PutItemID(LRET, "TMP_LOE", "F")
            End If

            If CB_WV.Checked = True Then
                PutItemID(LRET, "CB_WV", "T")
            Else
                PutItemID(LRET, "CB_WV", "F")
            End If

            If CB_SUZEI.Checked = True Then
                PutItemID(LRET, "CB_SUZEI", "T")
                ' This flag lives in GLDLLVar rather than on the form, so grids that read it pick
                ' up the search row setting as well.
                GLDLLVar.SuchzeileInGrid = True
            Else
                PutItemID(LRET, "CB_SUZEI", "F")
                GLDLLVar.SuchzeileInGrid = False
            End If

            ' SUEIN_AB and ActiveCellBorderThickness are taken from the form's current field
            ' values rather than from a control read here.
            PutItemID(LRET, "SUEIN_AB", SUEIN_AB)
            PutItemID(LRET, "SS_ZELLE", ActiveCellBorderThickness)

            '***************************************************************************************
            'Punktanzahl
            '***************************************************************************************
            PutItemID(LRET, "Punktanzahl", UD_PA.Value)
            ' The same UD_PA value is both stored and applied to PunktAnzahl at once.
            PunktAnzahl = UD_PA.Value

            If CB_BOLD.Checked = True Then
                PutItemID(LRET, "Punktanzahlbold", "T")
                PunktAnzahlBold = True
            Else
                PutItemID(LRET, "Punktanzahlbold", "F")
                PunktAnzahlBold = False
            End If

            'AKTIV
            '***************************************************************************************
            PutItemID(LRET, "FARBE_AKT_VR", farbe_akt_vr)
            ' Each colour group is kept as six numeric keys, three for the V components (R, G, B)
            ' and three for the H components, each copied from the matching lowercase field.
            PutItemID(LRET, "FARBE_AKT_VG", farbe_akt_vg)
            PutItemID(LRET, "FARBE_AKT_VB", farbe_akt_vb)

            PutItemID(LRET, "FARBE_AKT_HR", farbe_akt_hr)
            PutItemID(LRET, "FARBE_AKT_HG", farbe_akt_hg)
            PutItemID(LRET, "FARBE_AKT_HB", farbe_akt_hb)

            'ANZEIGE
            '***************************************************************************************
            PutItemID(LRET, "FARBE_ANZ_VR", farbe_anz_vr)
            PutItemID(LRET, "FARBE_ANZ_VG", farbe_anz_vg)
            PutItemID(LRET, "FARBE_ANZ_VB", farbe_anz_vb)

            PutItemID(LRET, "FARBE_ANZ_HR", farbe_anz_hr)
            PutItemID(LRET, "FARBE_ANZ_HG", farbe_anz_hg)
            PutItemID(LRET, "FARBE_ANZ_HB", farbe_anz_hb)

            'WIF
            '***************************************************************************************
            PutItemID(LRET, "FARBE_WIF_VR", farbe_wif_vr)
            PutItemID(LRET, "FARBE_WIF_VG", farbe_wif_vg)
            PutItemID(LRET, "FARBE_WIF_VB", farbe_wif_vb)

            PutItemID(LRET, "FARBE_WIF_HR", farbe_wif_hr)
            PutItemID(LRET, "FARBE_WIF_HG", farbe_wif_hg)
            PutItemID(LRET, "FARBE_WIF_HB", farbe_wif_hb)

            'PROCOS
            '***************************************************************************************
            PutItemID(LRET, "FARBE_PRO_VR", farbe_pro_vr)
            PutItemID(LRET, "FARBE_PRO_VG", farbe_pro_vg)
            PutItemID(LRET, "FARBE_PRO_VB", farbe_pro_vb)

            PutItemID(LRET, "FARBE_PRO_HR", farbe_pro_hr)
            PutItemID(LRET, "FARBE_PRO_HG", farbe_pro_hg)
            PutItemID(LRET, "FARBE_PRO_HB", farbe_pro_hb)
            'Notiz
            '***************************************************************************************
            PutItemID(LRET, "FARBE_NOTIZ_VR", farbe_notiz_vr)
            PutItemID(LRET, "FARBE_NOTIZ_VG", farbe_notiz_vg)
            PutItemID(LRET, "FARBE_NOTIZ_VB", farbe_notiz_vb)

            PutItemID(LRET, "FARBE_NOTIZ_HR", farbe_notiz_hr)
            PutItemID(LRET, "FARBE_NOTIZ_HG", farbe_notiz_hg)
            PutItemID(LRET, "FARBE_NOTIZ_HB", farbe_notiz_hb)

            'Hilfsleisten links
            '***************************************************************************************
            PutItemID(LRET, "FARBE_HIL_VR", farbe_hil_vr)
            PutItemID(LRET, "FARBE_HIL_VG", farbe_hil_vg)
            PutItemID(LRET, "FARBE_HIL_VB", farbe_hil_vb)

            PutItemID(LRET, "FARBE_HIL_HR", farbe_hil_hr)
            PutItemID(LRET, "FARBE_HIL_HG", farbe_hil_hg)
            PutItemID(LRET, "FARBE_HIL_HB", farbe_hil_hb)

            'Hilfsleisten rechts
            '***************************************************************************************
            PutItemID(LRET, "FARBE_HIR_VR", farbe_hir_vr)
            PutItemID(LRET, "FARBE_HIR_VG", farbe_hir_vg)
            PutItemID(LRET, "FARBE_HIR_VB", farbe_hir_vb)

            PutItemID(LRET, "FARBE_HIR_HR", farbe_hir_hr)
            PutItemID(LRET, "FARBE_HIR_HG", farbe_hir_hg)
            PutItemID(LRET, "FARBE_HIR_HB", farbe_hir_hb)

            'Hilfsleisten grüß
            '***************************************************************************************
            PutItemID(LRET, "FARBE_HIG_VR", farbe_hig_vr)
            PutItemID(LRET, "FARBE_HIG_VG", farbe_hig_vg)
            PutItemID(LRET, "FARBE_HIG_VB", farbe_hig_vb)

            PutItemID(LRET, "FARBE_HIG_HR", farbe_hig_hr)
            PutItemID(LRET, "FARBE_HIG_HG", farbe_hig_hg)
            PutItemID(LRET, "FARBE_HIG_HB", farbe_hig_hb)

            'Hilfsleisten TL Suche
            '***************************************************************************************
            PutItemID(LRET, "FARBE_HIS_VR", farbe_his_vr)
            PutItemID(LRET, "FARBE_HIS_VG", farbe_his_vg)
            PutItemID(LRET, "FARBE_HIS_VB", farbe_his_vb)

            PutItemID(LRET, "FARBE_HIS_HR", farbe_his_hr)
            PutItemID(LRET, "FARBE_HIS_HG", farbe_his_hg)
            PutItemID(LRET, "FARBE_HIS_HB", farbe_his_hb)

            'Offene Anzahl
            '***************************************************************************************
            PutItemID(LRET, "OZANZ_FARBE_VR", ozanz_farbe_vr)
            PutItemID(LRET, "OZANZ_FARBE_VG", ozanz_farbe_vg)
            PutItemID(LRET, "OZANZ_FARBE_VB", ozanz_farbe_vb)

            PutItemID(LRET, "OZANZ_FARBE_HR", ozanz_farbe_hr)
            PutItemID(LRET, "OZANZ_FARBE_HG", ozanz_farbe_hg)
            PutItemID(LRET, "OZANZ_FARBE_HB", ozanz_farbe_hb)

            'Aufträge
            '***************************************************************************************
            PutItemID(LRET, "POANZ_FARBE_V1R", poanz_farbe_v1r)
            PutItemID(LRET, "POANZ_FARBE_V1G", poanz_farbe_v1g)
            PutItemID(LRET, "POANZ_FARBE_V1B", poanz_farbe_v1b)

            PutItemID(LRET, "POANZ_FARBE_H1R", poanz_farbe_h1r)
            PutItemID(LRET, "POANZ_FARBE_H1G", poanz_farbe_h1g)
            PutItemID(LRET, "POANZ_FARBE_H1B", poanz_farbe_h1b)

            PutItemID(LRET, "POANZ_FARBE_V2R", poanz_farbe_v2r)
            PutItemID(LRET, "POANZ_FARBE_V2G", poanz_farbe_v2g)
            PutItemID(LRET, "POANZ_FARBE_V2B", poanz_farbe_v2b)

            PutItemID(LRET, "POANZ_FARBE_H2R", poanz_farbe_h2r)
            PutItemID(LRET, "POANZ_FARBE_H2G", poanz_farbe_h2g)
            PutItemID(LRET, "POANZ_FARBE_H2B", poanz_farbe_h2b)

            PutItemID(LRET, "POANZ_FARBE_V3R", poanz_farbe_v3r)
            PutItemID(LRET, "POANZ_FARBE_V3G", poanz_farbe_v3g)
            PutItemID(LRET, "POANZ_FARBE_V3B", poanz_farbe_v3b)

            PutItemID(LRET, "POANZ_FARBE_H3R", poanz_farbe_h3r)
            PutItemID(LRET, "POANZ_FARBE_H3G", poanz_farbe_h3g)
            PutItemID(LRET, "POANZ_FARBE_H3B", poanz_farbe_h3b)

            ' Eingänge
            '***************************************************************************************
            PutItemID(LRET, "EKANZ_FARBE_V1R", ekanz_farbe_v1r)
            PutItemID(LRET, "EKANZ_FARBE_V1G", ekanz_farbe_v1g)
            PutItemID(LRET, "EKANZ_FARBE_V1B", ekanz_farbe_v1b)

            PutItemID(LRET, "EKANZ_FARBE_H1R", ekanz_farbe_h1r)
            PutItemID(LRET, "EKANZ_FARBE_H1G", ekanz_farbe_h1g)
            PutItemID(LRET, "EKANZ_FARBE_H1B", ekanz_farbe_h1b)

            PutItemID(LRET, "EKANZ_FARBE_V2R", ekanz_farbe_v2r)
            PutItemID(LRET, "EKANZ_FARBE_V2G", ekanz_farbe_v2g)
            PutItemID(LRET, "EKANZ_FARBE_V2B", ekanz_farbe_v2b)

            PutItemID(LRET, "EKANZ_FARBE_H2R", ekanz_farbe_h2r)
            PutItemID(LRET, "EKANZ_FARBE_H2G", ekanz_farbe_h2g)
            PutItemID(LRET, "EKANZ_FARBE_H2B", ekanz_farbe_h2b)

            ' Tagesliste
            '***************************************************************************************
            PutItemID(LRET, "TLANZ_FARBE_V1R", tlanz_farbe_vr)
            ' The stored keys for this group carry a "1" (V1R, H1G, and so on) while the fields
            ' have none, so anything reading these settings must use the keys exactly as written
            ' here.
            PutItemID(LRET, "TLANZ_FARBE_V1G", tlanz_farbe_vg)
            PutItemID(LRET, "TLANZ_FARBE_V1B", tlanz_farbe_vb)

            PutItemID(LRET, "TLANZ_FARBE_H1R", tlanz_farbe_hr)
            PutItemID(LRET, "TLANZ_FARBE_H1G", tlanz_farbe_hg)
            PutItemID(LRET, "TLANZ_FARBE_H1B", tlanz_farbe_hb)

            ' Markierung akt. Taste / je nach Modul
            '***************************************************************************************
            PutItemID(LRET, "AKT_ZEILE_VR", akt_zeile_vr)
            PutItemID(LRET, "AKT_ZEILE_VG", akt_zeile_vg)
            PutItemID(LRET, "AKT_ZEILE_VB", akt_zeile_vb)
            ' Same six-key colour scheme as the groups above.
            PutItemID(LRET, "AKT_ZEILE_HR", akt_zeile_hr)
            PutItemID(LRET, "AKT_ZEILE_HG", akt_zeile_hg)
            PutItemID(LRET, "AKT_ZEILE_HB", akt_zeile_hb)

            ' Suchfunktionen
            '***************************************************************************************
            ' f7
            PutItemID(LRET, "F7_FARBE_VR", f7_farbe_vr)
            ' Each search function key (F7, F8, F12) gets its own six colour keys.
            PutItemID(LRET, "F7_FARBE_VG", f7_farbe_vg)
            PutItemID(LRET, "F7_FARBE_VB", f7_farbe_vb)

            PutItemID(LRET, "F7_FARBE_HR", f7_farbe_hr)
            PutItemID(LRET, "F7_FARBE_HG", f7_farbe_hg)
            PutItemID(LRET, "F7_FARBE_HB", f7_farbe_hb)

            ' F8
            PutItemID(LRET, "F8_FARBE_VR", f8_farbe_vr)
            PutItemID(LRET, "F8_FARBE_VG", f8_farbe_vg)
            PutItemID(LRET, "F8_FARBE_VB", f8_farbe_vb)

            PutItemID(LRET, "F8_FARBE_HR", f8_farbe_hr)
            PutItemID(LRET, "F8_FARBE_HG", f8_farbe_hg)
            PutItemID(LRET, "F8_FARBE_HB", f8_farbe_hb)

            ' F12
            PutItemID(LRET, "F12_FARBE_VR", f12_farbe_vr)
            PutItemID(LRET, "F12_FARBE_VG", f12_farbe_vg)
            PutItemID(LRET, "F12_FARBE_VB", f12_farbe_vb)

            PutItemID(LRET, "F12_FARBE_HR", f12_farbe_hr)
            PutItemID(LRET, "F12_FARBE_HG", f12_farbe_hg)
            PutItemID(LRET, "F12_FARBE_HB", f12_farbe_hb)

            ' Status
            '***************************************************************************************
            PutItemID(LRET, "STATUS_FARBE_VR", status_farbe_vr)
            PutItemID(LRET, "STATUS_FARBE_VG", status_farbe_vg)
            PutItemID(LRET, "STATUS_FARBE_VB", status_farbe_vb)

            PutItemID(LRET, "STATUS_FARBE_HR", status_farbe_hr)
            PutItemID(LRET, "STATUS_FARBE_HG", status_farbe_hg)
            PutItemID(LRET, "STATUS_FARBE_HB", status_farbe_hb)

            'Seitenanzeigen
            PutItemID(LRET, "SAANZ_FARBE_VR", saanz_farbe_vr)
            PutItemID(LRET, "SAANZ_FARBE_VG", saanz_farbe_vg)
            PutItemID(LRET, "SAANZ_FARBE_VB", saanz_farbe_vb)

            PutItemID(LRET, "SAANZ_FARBE_HR", saanz_farbe_hr)
            PutItemID(LRET, "SAANZ_FARBE_HG", saanz_farbe_hg)
            PutItemID(LRET, "SAANZ_FARBE_HB", saanz_farbe_hb)

            'UPB
            If CB_UPB.Checked = True Then
                PutItemID(LRET, "UPB_WIN", "T")
                ' The UPB window choice is stored and applied to UPB_WiN in the same step.
                UPB_WiN = True
            Else
                PutItemID(LRET, "UPB_WIN", "F")
                UPB_WiN = False
            End If

            PutItemID(LRET, "UPB_FARBE_VR", upb_farbe_vr)
            PutItemID(LRET, "UPB_FARBE_VG", upb_farbe_vg)
            PutItemID(LRET, "UPB_FARBE_VB", upb_farbe_vb)

            PutItemID(LRET, "UPB_FARBE_HR", upb_farbe_hr)
            PutItemID(LRET, "UPB_FARBE_HG", upb_farbe_hg)
            PutItemID(LRET, "UPB_FARBE_HB", upb_farbe_hb)

            ' Builds opaque colours (alpha 255) from the stored components, for example components
            ' 0, 128, 255 give a fully opaque colour with red 0, green 128, blue 255; a component
            ' outside 0–255 makes FromArgb throw, which skips the remaining steps and the Update.
            UPB_FARBE_V = Color.FromArgb(255, upb_farbe_vr, upb_farbe_vg, upb_farbe_vb)
            UPB_FARBE_H = Color.FromArgb(255, upb_farbe_hr, upb_farbe_hg, upb_farbe_hb)

            If CB_PAK.Checked = True Then
                PutItemID(LRET, "UPB_PAK", "T")
                UPB_PAK = True
            Else
                PutItemID(LRET, "UPB_PAK", "F")
                UPB_PAK = False
            End If

            ' The viewer entry is trimmed before it is stored and before it is assigned to
            ' PDFVIEWER_USER, so both hold the same text.
            PDFVIEWER_USER = iBSStr(PDFVIEWER.Value).Trim
            PutItemID(LRET, "PDFVIEWER_USER", PDFVIEWER_USER)

            ' The string is written to the row only after all keys are set, so the row changes
            ' once with the complete settings.
            row("DATEN") = LRET

            ' Needed for a newly added row, which would otherwise have no user; for an existing
            ' row it writes the same value again.
            row("BENUTZER") = DD_USER.Value

            ' Update sends an insert for a row added above and an update for a fetched row, based
            ' on each row's RowState.
            daKAUSERZ.Update(dtKAUSERZ)

        Catch ex As Exception

            ' The current stack trace and the exception are handed to Fehlermeldung; nothing is
            ' rethrown, so the caller does not learn that the save failed.
            Dim st As New StackTrace
            Dim Fm As New Fehlermeldung(st, ex, False, "")

        Finally
            ' Runs on success and on failure, releasing the command created at the top of the
            ' method.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Sub



End Class
