' Loads the current user's saved settings from the KAUSERZ table and applies them to this form's
' checkboxes, numeric controls and form-level fields. L_HOLE_BE looks up the row for
' DD_USER.Value. If there is none, it builds a default settings string with PutItemID and writes a
' new row back through daKAUSERZ.Update. Each setting is then read from that string with
' GetItemID: a flag is on when its value is "T", and each key has its own default when it is
' empty. Colours are read only when the string contains FARBE_AKT_VR; otherwise L_STANDARD is
' called. Any exception goes to a new Fehlermeldung with the current stack trace, and the command
' is disposed in every case.
Imports BAR.BAR_General
Imports iBSDatabase.GL
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Ionic.Zip
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports combit.ListLabel27
Imports Aloaha.ZUGFeRD
Imports BAR.BAR_Angebot

Partial Public Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region ">>> Datenladen"

    ''' <summary>
    ''' Fills dtKAUSERZ for the user in DD_USER.Value and copies the settings into controls and
    ''' fields such as ZEBRA_EIN, TOOLTIP_EIN, PunktAnzahl and the farbe_* colour values. If an
    ''' exception occurs partway, the catch only reports it, so settings after the failing step keep
    ''' whatever values they had before.
    ''' </summary>
    Private Sub L_HOLE_BE()
		Dim Kommando As New OdbcCommand

		'Benutzer-Einstellungen laden
		Kommando.Parameters.Clear()

		Try

			Kommando.Connection = cnnPGMKAIBS
			Kommando.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
			' ODBC binds "?" placeholders by position, not by name, so the order of Parameters.Add
			' calls must match the placeholders in the SQL.
			Kommando.Parameters.Add("BENUTZER", OdbcType.Char).Value = DD_USER.Value
			Kommando.CommandType = CommandType.Text

			daKAUSERZ.SelectCommand = Kommando
			' Without this Clear, Fill would append to rows from an earlier call, and Rows(0)
			' below could be another user's row.
			dtKAUSERZ.Clear()

			daKAUSERZ.Fill(dtKAUSERZ)

			Dim BE As String = ""
			Dim Sprache As String
			Dim pos As Integer

			' A user with no row gets a default string. CB_AUTO, WORD, Punktanzahl and the other
			' unlisted keys are not written, so they fall back to their empty-key defaults below.
			If dtKAUSERZ.Rows.Count = 0 Then

				'Default-Einstellung
				Dim newrow As DataRow

				newrow = dtKAUSERZ.NewRow()

				PutItemID(BE, "CB_SUZEI", "F")
				PutItemID(BE, "CB_WV", "T")
				PutItemID(BE, "CB_ALF", "F")
				PutItemID(BE, "SUEIN", "F")
				PutItemID(BE, "SUEIN_AB", "2")
				PutItemID(BE, "PDF", "T")
				PutItemID(BE, "FARBE_AKT_VR", "0")
				PutItemID(BE, "FARBE_AKT_VG", "0")
				PutItemID(BE, "FARBE_AKT_VB", "255")
				PutItemID(BE, "ZEBRA_EIN", "T")
				PutItemID(BE, "TOOLTIP", "T")
				PutItemID(BE, "TT_DELAY", "500")
				PutItemID(BE, "SS_ZELLE", "3")
				PutItemID(BE, "FRANZ", "F")

				newrow("DATEN") = BE
				newrow("BENUTZER") = DD_USER.Value
				dtKAUSERZ.Rows.Add(newrow)
				' Saves the new row so the next call finds it. BE already holds the defaults, so
				' the reads below use them without another query.
				daKAUSERZ.Update(dtKAUSERZ)

			Else

				Try
					' If DATEN cannot be converted to a String (for example a null field), BE
					' stays empty and the catch builds a reduced default string. That string is
					' not saved back, and CB_SUZEI, CB_WV, CB_ALF and SUEIN_AB then use their
					' empty-key defaults.
					BE = dtKAUSERZ.Rows(0)("DATEN")
				Catch EX As Exception

					PutItemID(BE, "SUEIN", "F")
					PutItemID(BE, "PDF", "T")
					PutItemID(BE, "FARBE_AKT_VR", "0")
					PutItemID(BE, "FARBE_AKT_VG", "0")
					PutItemID(BE, "FARBE_AKT_VB", "255")
					PutItemID(BE, "ZEBRA_EIN", "T")
					PutItemID(BE, "TOOLTIP", "T")
					PutItemID(BE, "TT_DELAY", "500")
					PutItemID(BE, "SS_ZELLE", "3")
					PutItemID(BE, "FRANZ", "F")

				End Try

			End If

			Sprache = Trim(AppVar.Sprache)


			' Pattern used for every flag below: empty means the key's default, "T" means on, and
			' any other value means off. Here the default is off, so both "" and "F" leave
			' CB_SUZEI unchecked.
			If iBSStr(GetItemID(BE, "CB_SUZEI")).Trim = "" Then
				CB_SUZEI.Checked = False
			Else

				If iBSStr(GetItemID(BE, "CB_SUZEI")).Trim = "T" Then
					CB_SUZEI.Checked = True
				Else
					CB_SUZEI.Checked = False
				End If

			End If

			' Unlike CB_SUZEI, a missing CB_WV key turns the option on. Only an explicit non-"T"
			' value such as "F" clears it.
			If iBSStr(GetItemID(BE, "CB_WV")).Trim = "" Then
				CB_WV.Checked = True
			Else

				If iBSStr(GetItemID(BE, "CB_WV")).Trim = "T" Then
					CB_WV.Checked = True
				Else
					CB_WV.Checked = False
				End If

			End If

			' The ZEBRA_EIN field is kept equal to the checkbox so other code can read the setting
			' without the control.
			If iBSStr(GetItemID(BE, "ZEBRA_EIN")).Trim = "" Then
				ZEBRA_EIN = True
				CB_ZEBRA_EIN.Checked = True
			Else

				If iBSStr(GetItemID(BE, "ZEBRA_EIN")).Trim = "T" Then
					ZEBRA_EIN = True
					CB_ZEBRA_EIN.Checked = True
				Else
					ZEBRA_EIN = False
					CB_ZEBRA_EIN.Checked = False
				End If

			End If

			If iBSStr(GetItemID(BE, "TOOLTIP")).Trim = "" Then
				CB_TT.Checked = True
				TOOLTIP_EIN = True
			Else

				If iBSStr(GetItemID(BE, "TOOLTIP")).Trim = "T" Then
					CB_TT.Checked = True
					TOOLTIP_EIN = True
				Else
					CB_TT.Checked = False
					TOOLTIP_EIN = False
				End If

			End If

			' A missing delay gives 500, which matches the value written into new default strings.
			If iBSStr(GetItemID(BE, "TT_DELAY")).Trim = "" Then
				TT_DELAY.Value = 500
			Else
				TT_DELAY.Value = iBSInt(GetItemID(BE, "TT_DELAY"))
			End If

			If iBSStr(GetItemID(BE, "SS_ZELLE")).Trim = "" Then
				UD_SS.Value = 3
			Else
				UD_SS.Value = iBSInt(GetItemID(BE, "SS_ZELLE"))
			End If

			' Keeps the border thickness within 1 to 10. A stored "0" or "12" becomes 3, the same
			' value used when the key is empty.
			If UD_SS.Value < 1 Or UD_SS.Value > 10 Then
				UD_SS.Value = 3
			End If

			ActiveCellBorderThickness = Convert.ToInt32(UD_SS.Value)

			' Also overwrites AppVar.Sprache with "F" or "D". An empty or non-"T" value always
			' yields German, whatever language was set before.
			If iBSStr(GetItemID(BE, "FRANZ")).Trim = "" Then
				CB_FRANZ.Checked = False
				AppVar.Sprache = "D"
			Else

				If iBSStr(GetItemID(BE, "FRANZ")).Trim = "T" Then
					CB_FRANZ.Checked = True
					AppVar.Sprache = "F"
				Else
					CB_FRANZ.Checked = False
					AppVar.Sprache = "D"
				End If

			End If

			' The translation is initialised only after the language has been chosen above, so
			' this call must stay after the FRANZ block.
			iBSTranslate.iBSTranslateInit(AppVar.Sprache)

			' CB_AUTO is absent from both default strings, so it starts unchecked until a value is
			' stored.
			If iBSStr(GetItemID(BE, "CB_AUTO")).Trim = "" Then
				CB_AUTO.Checked = False
			Else

				If iBSStr(GetItemID(BE, "CB_AUTO")).Trim = "T" Then
					CB_AUTO.Checked = True
				Else
					CB_AUTO.Checked = False
				End If

			End If

			If iBSStr(GetItemID(BE, "PDF")).Trim = "" Then
				CB_PDF.Checked = False
			Else

				If iBSStr(GetItemID(BE, "PDF")).Trim = "T" Then
					CB_PDF.Checked = True
				Else
					CB_PDF.Checked = False
				End If

			End If

			' WORD defaults to on when missing.
			If iBSStr(GetItemID(BE, "WORD")).Trim = "" Then
				CB_WORD.Checked = True
			Else

				If iBSStr(GetItemID(BE, "WORD")).Trim = "T" Then
					CB_WORD.Checked = True
				Else
					CB_WORD.Checked = False
				End If

			End If


			' Only "6" to "9" are accepted; anything else, including "" or "10", gives 8. The
			' result is shown in UD_PA.
			If iBSStr(GetItemID(BE, "Punktanzahl")).Trim = "" Then
				PunktAnzahl = 8
			Else

				If iBSStr(GetItemID(BE, "Punktanzahl")).Trim = "6" Then
					PunktAnzahl = 6
				ElseIf iBSStr(GetItemID(BE, "Punktanzahl")).Trim = "7" Then
					PunktAnzahl = 7
				ElseIf iBSStr(GetItemID(BE, "Punktanzahl")).Trim = "8" Then
					PunktAnzahl = 8
				ElseIf iBSStr(GetItemID(BE, "Punktanzahl")).Trim = "9" Then
					PunktAnzahl = 9
				Else
					PunktAnzahl = 8
				End If

			End If

			UD_PA.Value = PunktAnzahl

			If iBSStr(GetItemID(BE, "Punktanzahlbold")).Trim = "" Then
				PunktAnzahlBold = False
				CB_BOLD.Checked = False
			Else

				If iBSStr(GetItemID(BE, "Punktanzahlbold")).Trim = "T" Then
					CB_BOLD.Checked = True
					PunktAnzahlBold = True
				Else
					CB_BOLD.Checked = False
					PunktAnzahlBold = False
				End If

			End If

			' An absent key leaves an empty viewer path in both the field and the control.
			PDFVIEWER_USER = iBSStr(GetItemID(BE, "PDFVIEWER_USER")).Trim
			PDFVIEWER.Value = PDFVIEWER_USER

			' IndexOf matches the text anywhere in BE. Both default strings contain FARBE_AKT_VR,
			' so L_STANDARD runs only for a stored string that lacks it. In that branch CB_UPB,
			' CB_PAK and the saanz colours are not set here.
			pos = BE.IndexOf("FARBE_AKT_VR")

			If pos = -1 Then
				L_STANDARD()
			Else

				'Diese Koordinaten werden im Standard benötigt
				farbe_akt_vr = iBSInt(GetItemID(BE, "FARBE_AKT_VR"))
				farbe_akt_vg = iBSInt(GetItemID(BE, "FARBE_AKT_VG"))
				farbe_akt_vb = iBSInt(GetItemID(BE, "FARBE_AKT_VB"))

				farbe_akt_hr = iBSInt(GetItemID(BE, "FARBE_AKT_HR"))
				farbe_akt_hg = iBSInt(GetItemID(BE, "FARBE_AKT_HG"))
				farbe_akt_hb = iBSInt(GetItemID(BE, "FARBE_AKT_HB"))

				farbe_anz_vr = iBSInt(GetItemID(BE, "FARBE_ANZ_VR"))
				farbe_anz_vg = iBSInt(GetItemID(BE, "FARBE_ANZ_VG"))
				farbe_anz_vb = iBSInt(GetItemID(BE, "FARBE_ANZ_VB"))

				farbe_anz_hr = iBSInt(GetItemID(BE, "FARBE_ANZ_HR"))
				farbe_anz_hg = iBSInt(GetItemID(BE, "FARBE_ANZ_HG"))
				farbe_anz_hb = iBSInt(GetItemID(BE, "FARBE_ANZ_HB"))

				farbe_wif_vr = iBSInt(GetItemID(BE, "FARBE_WIF_VR"))
				farbe_wif_vg = iBSInt(GetItemID(BE, "FARBE_WIF_VG"))
				farbe_wif_vb = iBSInt(GetItemID(BE, "FARBE_WIF_VB"))

				farbe_wif_hr = iBSInt(GetItemID(BE, "FARBE_WIF_HR"))
				farbe_wif_hg = iBSInt(GetItemID(BE, "FARBE_WIF_HG"))
				farbe_wif_hb = iBSInt(GetItemID(BE, "FARBE_WIF_HB"))

				farbe_pro_vr = iBSInt(GetItemID(BE, "FARBE_PRO_VR"))
				farbe_pro_vg = iBSInt(GetItemID(BE, "FARBE_PRO_VG"))
				farbe_pro_vb = iBSInt(GetItemID(BE, "FARBE_PRO_VB"))

				farbe_pro_hr = iBSInt(GetItemID(BE, "FARBE_PRO_HR"))
				farbe_pro_hg = iBSInt(GetItemID(BE, "FARBE_PRO_HG"))
				farbe_pro_hb = iBSInt(GetItemID(BE, "FARBE_PRO_HB"))

				farbe_notiz_vr = iBSInt(GetItemID(BE, "FARBE_NOTIZ_VR"))
				farbe_notiz_vg = iBSInt(GetItemID(BE, "FARBE_NOTIZ_VG"))
				farbe_notiz_vb = iBSInt(GetItemID(BE, "FARBE_NOTIZ_VB"))

				farbe_notiz_hr = iBSInt(GetItemID(BE, "FARBE_NOTIZ_HR"))
				farbe_notiz_hg = iBSInt(GetItemID(BE, "FARBE_NOTIZ_HG"))
				farbe_notiz_hb = iBSInt(GetItemID(BE, "FARBE_NOTIZ_HB"))

				farbe_hil_vr = iBSInt(GetItemID(BE, "FARBE_HIL_VR"))
				farbe_hil_vg = iBSInt(GetItemID(BE, "FARBE_HIL_VG"))
				farbe_hil_vb = iBSInt(GetItemID(BE, "FARBE_HIL_VB"))

				farbe_hil_hr = iBSInt(GetItemID(BE, "FARBE_HIL_HR"))
				farbe_hil_hg = iBSInt(GetItemID(BE, "FARBE_HIL_HG"))
				farbe_hil_hb = iBSInt(GetItemID(BE, "FARBE_HIL_HB"))

				farbe_hir_vr = iBSInt(GetItemID(BE, "FARBE_HIR_VR"))
				farbe_hir_vg = iBSInt(GetItemID(BE, "FARBE_HIR_VG"))
				farbe_hir_vb = iBSInt(GetItemID(BE, "FARBE_HIR_VB"))

				farbe_hir_hr = iBSInt(GetItemID(BE, "FARBE_HIR_HR"))
				farbe_hir_hg = iBSInt(GetItemID(BE, "FARBE_HIR_HG"))
				farbe_hir_hb = iBSInt(GetItemID(BE, "FARBE_HIR_HB"))

				farbe_hig_vr = iBSInt(GetItemID(BE, "FARBE_HIG_VR"))
				farbe_hig_vg = iBSInt(GetItemID(BE, "FARBE_HIG_VG"))
				farbe_hig_vb = iBSInt(GetItemID(BE, "FARBE_HIG_VB"))

				farbe_hig_hr = iBSInt(GetItemID(BE, "FARBE_HIG_HR"))
				farbe_hig_hg = iBSInt(GetItemID(BE, "FARBE_HIG_HG"))
				farbe_hig_hb = iBSInt(GetItemID(BE, "FARBE_HIG_HB"))

				farbe_his_vr = iBSInt(GetItemID(BE, "FARBE_HIS_VR"))
				farbe_his_vg = iBSInt(GetItemID(BE, "FARBE_HIS_VG"))
				farbe_his_vb = iBSInt(GetItemID(BE, "FARBE_HIS_VB"))

				farbe_his_hr = iBSInt(GetItemID(BE, "FARBE_HIS_HR"))
				farbe_his_hg = iBSInt(GetItemID(BE, "FARBE_HIS_HG"))
				farbe_his_hb = iBSInt(GetItemID(BE, "FARBE_HIS_HB"))

				ozanz_farbe_vr = iBSInt(GetItemID(BE, "OZANZ_FARBE_VR"))
				ozanz_farbe_vg = iBSInt(GetItemID(BE, "OZANZ_FARBE_VG"))
				ozanz_farbe_vb = iBSInt(GetItemID(BE, "OZANZ_FARBE_VB"))

				ozanz_farbe_hr = iBSInt(GetItemID(BE, "OZANZ_FARBE_HR"))
				ozanz_farbe_hg = iBSInt(GetItemID(BE, "OZANZ_FARBE_HG"))
				ozanz_farbe_hb = iBSInt(GetItemID(BE, "OZANZ_FARBE_HB"))

				poanz_farbe_v1r = iBSInt(GetItemID(BE, "POANZ_FARBE_V1R"))
				poanz_farbe_v1g = iBSInt(GetItemID(BE, "POANZ_FARBE_V1G"))
				poanz_farbe_v1b = iBSInt(GetItemID(BE, "POANZ_FARBE_V1B"))
				poanz_farbe_h1r = iBSInt(GetItemID(BE, "POANZ_FARBE_H1R"))
				poanz_farbe_h1g = iBSInt(GetItemID(BE, "POANZ_FARBE_H1G"))
				poanz_farbe_h1b = iBSInt(GetItemID(BE, "POANZ_FARBE_H1B"))

				poanz_farbe_v2r = iBSInt(GetItemID(BE, "POANZ_FARBE_V2R"))
				poanz_farbe_v2g = iBSInt(GetItemID(BE, "POANZ_FARBE_V2G"))
				poanz_farbe_v2b = iBSInt(GetItemID(BE, "POANZ_FARBE_V2B"))
				poanz_farbe_h2r = iBSInt(GetItemID(BE, "POANZ_FARBE_H2R"))
				poanz_farbe_h2g = iBSInt(GetItemID(BE, "POANZ_FARBE_H2G"))
				poanz_farbe_h2b = iBSInt(GetItemID(BE, "POANZ_FARBE_H2B"))

				poanz_farbe_v3r = iBSInt(GetItemID(BE, "POANZ_FARBE_V3R"))
				poanz_farbe_v3g = iBSInt(GetItemID(BE, "POANZ_FARBE_V3G"))
				poanz_farbe_v3b = iBSInt(GetItemID(BE, "POANZ_FARBE_V3B"))
				poanz_farbe_h3r = iBSInt(GetItemID(BE, "POANZ_FARBE_H3R"))
				poanz_farbe_h3g = iBSInt(GetItemID(BE, "POANZ_FARBE_H3G"))
				poanz_farbe_h3b = iBSInt(GetItemID(BE, "POANZ_FARBE_H3B"))

				ekanz_farbe_v1r = iBSInt(GetItemID(BE, "EKANZ_FARBE_V1R"))
				ekanz_farbe_v1g = iBSInt(GetItemID(BE, "EKANZ_FARBE_V1G"))
				ekanz_farbe_v1b = iBSInt(GetItemID(BE, "EKANZ_FARBE_V1B"))
				ekanz_farbe_h1r = iBSInt(GetItemID(BE, "EKANZ_FARBE_H1R"))
				ekanz_farbe_h1g = iBSInt(GetItemID(BE, "EKANZ_FARBE_H1G"))
				ekanz_farbe_h1b = iBSInt(GetItemID(BE, "EKANZ_FARBE_H1B"))

				ekanz_farbe_v2r = iBSInt(GetItemID(BE, "EKANZ_FARBE_V2R"))
				ekanz_farbe_v2g = iBSInt(GetItemID(BE, "EKANZ_FARBE_V2G"))
				ekanz_farbe_v2b = iBSInt(GetItemID(BE, "EKANZ_FARBE_V2B"))
				ekanz_farbe_h2r = iBSInt(GetItemID(BE, "EKANZ_FARBE_H2R"))
				ekanz_farbe_h2g = iBSInt(GetItemID(BE, "EKANZ_FARBE_H2G"))
				ekanz_farbe_h2b = iBSInt(GetItemID(BE, "EKANZ_FARBE_H2B"))

				' The keys keep the "1" (TLANZ_FARBE_V1R) while the field names drop it. Rename
				' both together if either changes.
				tlanz_farbe_vr = iBSInt(GetItemID(BE, "TLANZ_FARBE_V1R"))
				tlanz_farbe_vg = iBSInt(GetItemID(BE, "TLANZ_FARBE_V1G"))
				tlanz_farbe_vb = iBSInt(GetItemID(BE, "TLANZ_FARBE_V1B"))
				tlanz_farbe_hr = iBSInt(GetItemID(BE, "TLANZ_FARBE_H1R"))
				tlanz_farbe_hg = iBSInt(GetItemID(BE, "TLANZ_FARBE_H1G"))
				tlanz_farbe_hb = iBSInt(GetItemID(BE, "TLANZ_FARBE_H1B"))

				akt_zeile_vr = iBSInt(GetItemID(BE, "AKT_ZEILE_VR"))
				akt_zeile_vg = iBSInt(GetItemID(BE, "AKT_ZEILE_VG"))
				akt_zeile_vb = iBSInt(GetItemID(BE, "AKT_ZEILE_VB"))

				akt_zeile_hr = iBSInt(GetItemID(BE, "AKT_ZEILE_HR"))
				akt_zeile_hg = iBSInt(GetItemID(BE, "AKT_ZEILE_HG"))
				akt_zeile_hb = iBSInt(GetItemID(BE, "AKT_ZEILE_HB"))


				f7_farbe_vr = iBSInt(GetItemID(BE, "F7_FARBE_VR"))
				f7_farbe_vg = iBSInt(GetItemID(BE, "F7_FARBE_VG"))
				f7_farbe_vb = iBSInt(GetItemID(BE, "F7_FARBE_VB"))

				f7_farbe_hr = iBSInt(GetItemID(BE, "F7_FARBE_HR"))
				f7_farbe_hg = iBSInt(GetItemID(BE, "F7_FARBE_HG"))
				f7_farbe_hb = iBSInt(GetItemID(BE, "F7_FARBE_HB"))

				f8_farbe_vr = iBSInt(GetItemID(BE, "F8_FARBE_VR"))
				f8_farbe_vg = iBSInt(GetItemID(BE, "F8_FARBE_VG"))
				f8_farbe_vb = iBSInt(GetItemID(BE, "F8_FARBE_VB"))

				f8_farbe_hr = iBSInt(GetItemID(BE, "F8_FARBE_HR"))
				f8_farbe_hg = iBSInt(GetItemID(BE, "F8_FARBE_HG"))
				f8_farbe_hb = iBSInt(GetItemID(BE, "F8_FARBE_HB"))

				f12_farbe_vr = iBSInt(GetItemID(BE, "F12_FARBE_VR"))
				f12_farbe_vg = iBSInt(GetItemID(BE, "F12_FARBE_VG"))
				f12_farbe_vb = iBSInt(GetItemID(BE, "F12_FARBE_VB"))

				f12_farbe_hr = iBSInt(GetItemID(BE, "F12_FARBE_HR"))
				f12_farbe_hg = iBSInt(GetItemID(BE, "F12_FARBE_HG"))
				f12_farbe_hb = iBSInt(GetItemID(BE, "F12_FARBE_HB"))


				status_farbe_vr = iBSInt(GetItemID(BE, "STATUS_FARBE_VR"))
				status_farbe_vg = iBSInt(GetItemID(BE, "STATUS_FARBE_VG"))
				status_farbe_vb = iBSInt(GetItemID(BE, "STATUS_FARBE_VB"))

				status_farbe_hr = iBSInt(GetItemID(BE, "STATUS_FARBE_HR"))
				status_farbe_hg = iBSInt(GetItemID(BE, "STATUS_FARBE_HG"))
				status_farbe_hb = iBSInt(GetItemID(BE, "STATUS_FARBE_HB"))


				' UPB_WIN is read only when the colour keys exist. A missing key turns it on, in
				' both the checkbox and the UPB_WiN field.
				If iBSStr(GetItemID(BE, "UPB_WIN")).Trim = "" Then
					CB_UPB.Checked = True
					UPB_WiN = True
				Else
					If iBSStr(GetItemID(BE, "UPB_WIN")).Trim = "T" Then
						CB_UPB.Checked = True
						UPB_WiN = True
					Else
						CB_UPB.Checked = False
						UPB_WiN = False
					End If
				End If

				upb_farbe_vr = iBSInt(GetItemID(BE, "UPB_FARBE_VR"))
				upb_farbe_vg = iBSInt(GetItemID(BE, "UPB_FARBE_VG"))
				upb_farbe_vb = iBSInt(GetItemID(BE, "UPB_FARBE_VB"))

				upb_farbe_hr = iBSInt(GetItemID(BE, "UPB_FARBE_HR"))
				upb_farbe_hg = iBSInt(GetItemID(BE, "UPB_FARBE_HG"))
				upb_farbe_hb = iBSInt(GetItemID(BE, "UPB_FARBE_HB"))

				' UPB_PAK defaults to off, both in the control and in the field.
				If iBSStr(GetItemID(BE, "UPB_PAK")).Trim = "" Then
					CB_PAK.Checked = False
					UPB_PAK = False
				Else

					If iBSStr(GetItemID(BE, "UPB_PAK")).Trim = "T" Then
						CB_PAK.Checked = True
						UPB_PAK = True
					Else
						CB_PAK.Checked = False
						UPB_PAK = False
					End If

				End If

				' Zero red and green background values are taken to mean unset, and fixed colours
				' are used: foreground 0,0,255 and background 255,255,193. For example, stored
				' HR=0, HG=0, HB=50 still gives these defaults, because HB is not checked.
				If iBSInt(GetItemID(BE, "SAANZ_FARBE_HR")) = 0 And _
					iBSInt(GetItemID(BE, "SAANZ_FARBE_HG")) = 0 Then

					saanz_farbe_vr = 0
					saanz_farbe_vg = 0
					saanz_farbe_vb = 255

					saanz_farbe_hr = 255
					saanz_farbe_hg = 255
					saanz_farbe_hb = 193

				Else

					saanz_farbe_vr = iBSInt(GetItemID(BE, "SAANZ_FARBE_VR"))
					saanz_farbe_vg = iBSInt(GetItemID(BE, "SAANZ_FARBE_VG"))
					saanz_farbe_vb = iBSInt(GetItemID(BE, "SAANZ_FARBE_VB"))

					saanz_farbe_hr = iBSInt(GetItemID(BE, "SAANZ_FARBE_HR"))
					saanz_farbe_hg = iBSInt(GetItemID(BE, "SAANZ_FARBE_HG"))
					saanz_farbe_hb = iBSInt(GetItemID(BE, "SAANZ_FARBE_HB"))

				End If


			End If

			' TMP_LOE is read whether or not the colour keys exist, and it defaults to unchecked.
			If iBSStr(GetItemID(BE, "TMP_LOE")).Trim = "" Then
				CB_TMP.Checked = False
			Else
				If iBSStr(GetItemID(BE, "TMP_LOE")).Trim = "T" Then
					CB_TMP.Checked = True
				Else
					CB_TMP.Checked = False
				End If
			End If

		Catch ex As Exception
			' Reached, for example, when the query or daKAUSERZ.Update fails. All settings after
			' the failing step are then left unapplied.
			Dim MyTrace As New StackTrace
			Dim F As New Fehlermeldung(MyTrace, ex, False, "")
		Finally
			' Runs on success and on failure. daKAUSERZ.SelectCommand still refers to this command
			' after it has been disposed.
			If Not Kommando Is Nothing Then Kommando.Dispose()
			Kommando = Nothing
		End Try


	End Sub

#End Region

End Class
