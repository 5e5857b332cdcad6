' Loads the current project's settings into form-level state and fills the editable captions of
' the form. L_HOLE_PR reads the KABPRO row for PR_FIRMA and PROJEKT_NR and copies its fields into
' the title, booking and OZ variables. It then loads addresses, VAT and payment terms through the
' L_LESE_* routines, reads extra settings from the DATEN column of KABPRZ, and computes Mittellohn
' from KABKOA. L_HOLE_MT reads caption texts kept in KAVOR under the form name and the user
' "MATEX", and creates a default row when none exists. The LostFocus handlers copy edited captions
' back to their labels and call L_SETZE_MT.
Imports System.Data.Odbc
Imports GL
Imports GL.iBSVariable

Partial Public Class KAL350
	Inherits CYLARIA.ENTW.iBS.iBSForm

	' -----------------------------------------------------------

	' -----------------------------------------------------------
	Private Sub L_HOLE_PR()
		Using OdbcCmd2 As New OdbcCommand
			Try
				' ---------------- PROJEKTDATEN LESEN --------------------------------------
				OdbcCmd2.Connection = cnnPGMKAIBS
				' ODBC parameters bind by position to the ? markers, so the Add calls must stay in
				' marker order: FIRMA first, then NUMMER.
				OdbcCmd2.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
				OdbcCmd2.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
				OdbcCmd2.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
				OdbcCmd2.CommandType = CommandType.Text
				daKABPRO.SelectCommand = OdbcCmd2
				daKABPRO.Fill(dtKABPRO)
				If dtKABPRO.Rows.Count = 0 Then
					' Builds a keyed item string for ASK with one message line (T0) and a single
					' OK button (B0), then ends the form so nothing below runs without a project
					' row.
					ASKText = ""
					' The message takes the project from the PROJEKT column of dtKAUSER's first
					' row, not from PROJEKT_NR; an empty dtKAUSER throws here and lands in the
					' Catch below.
					PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden !")
					PutItemID(ASKText, "T1", "")
					PutItemID(ASKText, "T2", "")
					PutItemID(ASKText, "T3", "")
					PutItemID(ASKText, "T4", "")
					PutItemID(ASKText, "T5", "")
					PutItemID(ASKText, "B0", "OK")
					PutItemID(ASKText, "B1", "")
					PutItemID(ASKText, "B2", "")
					PutItemID(ASKText, "B3", "")
					PutItemID(ASKText, "B4", "")
					PutItemID(ASKText, "B5", "")
					PutItemID(ASKText, "BI", "F")
					DollarStatus = 0
					ASK()
					L_ENDE()
					Exit Sub
				End If
				' ---------------- PROJEKTDATEN LESEN ENDE ----------------------------------
				PNummer = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
				PKubez1 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
				PKubez2 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
				PKubez3 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
				' Has its own Try so a failure while setting the title does not stop the load; for
				' example, PNummer "123" and PKubez1 "Halle" append " [123 / Halle]" to Me_Text,
				' followed by "{XY}" when KundenKuerzel is "XY".
				Try
					If iBSStr(GLDLLVar.KundenKuerzel).Trim = "" Then
						Me.Text = Me_Text & " [" & PNummer & " / " & PKubez1 & "]"
					Else
						Me.Text = Me_Text & " [" & PNummer & " / " & PKubez1 & "]{" & GLDLLVar.KundenKuerzel & "}"
					End If
				Catch ex As Exception

				End Try
				ProjektExcel = PNummer & " / " & PKubez1
				'--------------------------------------------------------------------------------
				PROJEKT_AKT = PROJEKT_NR
				PROJEKT_ANZ = PNummer & " / " & PKubez1
				' The seven OZ_*_STELLEN columns are copied in the order S5 down to S1, then PO,
				' then IX, into the matching G_OZ* fields.
				G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
				G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
				G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
				G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
				G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
				G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
				G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))
				'--------------------------------------------------------------------------------
				Pfadname_Briefbogen = iBSStr(dtKABPRO.Rows(0).Item("BRIEFBOGEN")).Trim
				BD_SACHKONTO = iBSInt(dtKABPRO.Rows(0).Item("SACHKONTO"))
				BD_PERSONENKONTO = iBSInt(dtKABPRO.Rows(0).Item("KDNR"))

				' For type "S", a nonzero USTNR_SR overrides USTNR; every other type uses USTNR.
				' With USTNR 1 and USTNR_SR 3, "S" gives 3 and "N" gives 1. The same rule picks
				' the rate passed to L_LESE_MW further down.
				If DD_ART.Value = "S" Then
					If iBSInt(dtKABPRO.Rows(0).Item("USTNR_SR")) = 0 Then
						BD_UST = iBSInt(dtKABPRO.Rows(0).Item("USTNR"))
					Else
						BD_UST = iBSInt(dtKABPRO.Rows(0).Item("USTNR_SR"))
					End If
				Else
					BD_UST = iBSInt(dtKABPRO.Rows(0).Item("USTNR"))
				End If

				BD_BUTEXT = PKubez1
				' Any name longer than 35 characters is cut to its first 34. A 35-character name
				' stays whole, while a 36-character name becomes 34 characters.
				If BD_BUTEXT.Length > 35 Then
					BD_BUTEXT = BD_BUTEXT.Substring(0, 34)
				End If
				BD_KST = iBSInt(dtKABPRO.Rows(0).Item("KOSTENSTELLE"))
				BD_ZB = iBSInt(dtKABPRO.Rows(0).Item("ZB"))
				' -----------------------------------------------------------
				If iBSInt(dtKABPRO.Rows(0).Item("UE_FIBU")) = 1 Then
					FIBUCHMerker = True
				Else
					FIBUCHMerker = False
				End If


			Catch ex As Exception
				Dim myStackTrace As New StackTrace()
				Dim neu As New Fehlermeldung(myStackTrace, ex, False, "")
				L_ENDE()
				Exit Sub
			End Try
		End Using
		Dim INDEXform As String = ""
		Dim INDEXiBS As String = ""
		Dim INDEXSQL As String = ""
		'------------------------------------------------------
		' ----------- BAUHERR LESEN  -----------------------------
		'------------------------------------------------------
		If iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")) > 0 Then
			Call L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")), "BH")
		End If
		'--------------------------------------------------------------------
		If iBSStr(dtKABPRO.Rows(0).Item("KZ_RE_LI")).Trim = "I" Then
		Else
			If iBSInt(dtKABPRO.Rows(0).Item("BAUHERR2")) > 0 Then
				Call L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BAUHERR2")), "PL")
			End If
		End If
		'--------------------------------------------------------------------
		If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) > 0 Then
			Call L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BIETER")), "AB")
		End If
		'--------------------------------------------------------------------
		If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) = 0 Then
			Call L_LESE_FI()
		End If
		'--------------------------------------------------------------------
		Try
			' With KZ_RE_LI "L" and a planner text present, the contents of the BAUHERR and PLANER
			' boxes are swapped.
			If iBSStr(dtKABPRO.Rows(0).Item("KZ_RE_LI")).Trim = "L" And PLANER.Text <> "" Then
				Dim TempString As String
				TempString = BAUHERR.Text
				BAUHERR.Text = PLANER.Text
				PLANER.Text = TempString
			End If
		Catch ex As Exception

		End Try
		If iBSInt(dtKABPRO.Rows(0).Item("KDNR")) > 0 Then
			BD_PERSONENKONTO = iBSInt(dtKABPRO.Rows(0).Item("KDNR"))
		End If
		'-----------------------------------------------
		If DD_ART.Value = "S" Then
			If iBSInt(dtKABPRO.Rows(0).Item("USTNR_SR")) = 0 Then
				Call L_LESE_MW(iBSInt(dtKABPRO.Rows(0).Item("USTNR")))
			Else
				Call L_LESE_MW(iBSInt(dtKABPRO.Rows(0).Item("USTNR_SR")))
			End If
		Else
			Call L_LESE_MW(iBSInt(dtKABPRO.Rows(0).Item("USTNR")))
		End If
		'-----------------------------------------------
		If DD_ART.Value = "S" Or DD_ART.Value = "N" Or DD_ART.Value = "B" Then
			If iBSInt(dtKABPRO.Rows(0).Item("ZB_SR")) = 0 Then
				Call L_LESE_ZB(iBSInt(dtKABPRO.Rows(0).Item("ZB")))
			Else
				Call L_LESE_ZB(iBSInt(dtKABPRO.Rows(0).Item("ZB_SR")))
			End If
		Else
			Call L_LESE_ZB(iBSInt(dtKABPRO.Rows(0).Item("ZB")))
		End If
		'-----------------------------------------------
		ZZWerkTage = True
		Using OdbcCmd1 As New OdbcCommand
			OdbcCmd1.Parameters.Clear()
			Try
				' ------------------ KABPRZ lesen --------------------------------
				OdbcCmd1.Connection = cnnPGMKAIBS
				OdbcCmd1.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
				OdbcCmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
				OdbcCmd1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
				OdbcCmd1.CommandType = CommandType.Text
				daKABPRZ.SelectCommand = OdbcCmd1
				dtKABPRZ = New DataTable()
				daKABPRZ.Fill(dtKABPRZ)
				If dtKABPRZ.Rows.Count = 0 Then
					Exit Sub
				End If
				' ------------------ KABPRZ lesen ende ----------------------------------

				If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "KAT")).Trim = "T" Then
					ZZWerkTage = False
				End If

				ad_text4 = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "AD_TEXT4")).Trim
				ad_text5 = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "AD_TEXT5")).Trim
				BD_SK_AB = iBSInt(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "SK_AB"))
				BD_GEW_NR = iBSInt(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "GEW_NR"))

				' Reset before the test so a flag left over from an earlier project does not carry
				' into this one.
				Anlage_1 = False
				If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "tsm_ANL1")).Trim = "T" Then
					Anlage_1 = True
				End If


				' H_KOM1 is overwritten only when AUSF is nonblank, so a blank AUSF keeps the
				' current value; any error here clears it.
				Try

					If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "AUSF")).Trim <> "" Then
						H_KOM1.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "AUSF")).Trim
					End If
				Catch ex As Exception
					H_KOM1.Value = ""
				End Try
				' Cleared only when the KABPRZ settings were read without an exception.
				BRUNAL_Merker = False
			Catch ex As Exception
				Dim myStackTrace As New StackTrace()
				Dim neu As New Fehlermeldung(myStackTrace, ex, False, "")
				Exit Sub
			End Try
		End Using

		Using OdbcCmd1 As New OdbcCommand
			OdbcCmd1.Parameters.Clear()
			Try
				OdbcCmd1.Connection = cnnPGMKAIBS
				' The fixed keys GRUPPE "A" and NUMMER "1" select one cost row of the project.
				OdbcCmd1.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"
				OdbcCmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
				OdbcCmd1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
				OdbcCmd1.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
				OdbcCmd1.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "1"
				OdbcCmd1.CommandType = CommandType.Text
				daKABKOA.SelectCommand = OdbcCmd1
				dtKABKOA = New DataTable()
				daKABKOA.Fill(dtKABKOA)

				If dtKABKOA.Rows.Count = 0 Then
					Mittellohn = 0
					Exit Sub
				End If
				' For example, BFAK 1.15 and ML 42.50 give 48.875, which rounds away from zero to
				' 48.88. When the row is missing, Mittellohn is 0.
				Mittellohn = Math.Round(iBSDec(dtKABKOA.Rows(0).Item("BFAK")) * iBSDec(dtKABKOA.Rows(0).Item("ML")), 2, MidpointRounding.AwayFromZero)
			Catch ex As Exception
				Dim myStackTrace As New StackTrace()
				Dim neu As New Fehlermeldung(myStackTrace, ex, False, "")
			End Try
		End Using
	End Sub
	'-----------------------------------------------------------------------
	Private Sub L_HOLE_MT()
		' -----------------------------------------------------------
		' hole Aufträge MATEX
		Using OdbcCmd2 As New OdbcCommand
			OdbcCmd2.Parameters.Clear()
			Try
				OdbcCmd2.Connection = cnnPGMKAIBS
				' KAVOR keeps one settings string (DRVOR) for each form name, here under the fixed
				' user "MATEX".
				OdbcCmd2.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
				OdbcCmd2.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
				OdbcCmd2.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "MATEX"
				OdbcCmd2.CommandType = CommandType.Text
				' -----------------------------------------------------------------------------------------------------------
				daKAVOR.SelectCommand = OdbcCmd2
				dtKAVOR.Clear()
				daKAVOR.Fill(dtKAVOR)
				' The builder derives the insert, update and delete commands from the select, so
				' daKAVOR.Update below can write the new row; the True argument names parameters
				' after their columns.
				Dim cmlR As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
				daKAVOR.InsertCommand = cmlR.GetInsertCommand(True)
				daKAVOR.UpdateCommand = cmlR.GetUpdateCommand(True)
				daKAVOR.DeleteCommand = cmlR.GetDeleteCommand(True)
				Dim INDEXform As String = ""
				' When no row exists, a default row holding only the Belegnummer caption is saved
				' at once, so later loads find it.
				If dtKAVOR.Rows.Count = 0 Then
					Dim neueZeileKOPF As DataRow = dtKAVOR.NewRow()
					PutItemID(INDEXform, "LB_Belegnummer", "Belegnummer")
					neueZeileKOPF("DRVOR") = INDEXform
					neueZeileKOPF("PROGRAMM") = Me.Name
					neueZeileKOPF("BENUTZER") = "MATEX"
					dtKAVOR.Rows.Add(neueZeileKOPF)
					daKAVOR.Update(dtKAVOR)
				Else
					INDEXform = dtKAVOR.Rows(0).Item("DRVOR")
				End If
				' ------------------------------------------------------------------------------
				LB_Belegnummer.Text = iBSStr(GetItemID(INDEXform, "LB_Belegnummer")).Trim
				tst_Belegnummer.Text = LB_Belegnummer.Text
				If LB_Belegnummer.Text = "" Then
					LB_Belegnummer.Text = "Belegnummer"
					tst_Belegnummer.Text = "Belegnummer"
				End If
				' ------------------------------------------------------------------------------
				LB_Ausführung.Text = iBSStr(GetItemID(INDEXform, "LB_Ausführung")).Trim
				tst_Ausführung.Text = LB_Ausführung.Text
				If LB_Ausführung.Text = "" Then
					LB_Ausführung.Text = "Ausführung"
					tst_Ausführung.Text = "Ausführung"
				End If
				' ------------------------------------------------------------------------------
				LB_UnserZeichen.Text = iBSStr(GetItemID(INDEXform, "LB_UnserZeichen")).Trim
				tst_UnserZeichen.Text = LB_UnserZeichen.Text
				If LB_UnserZeichen.Text = "" Then
					LB_UnserZeichen.Text = "Unser Zeichen"
					tst_UnserZeichen.Text = "Unser Zeichen"
				End If
				'------------------------------------------------------------------------------
				LB_Überschrift.Text = iBSStr(GetItemID(INDEXform, "LB_Überschrift")).Trim
				tst_Überschrift.Text = LB_Überschrift.Text
				If LB_Überschrift.Text = "" Then
					LB_Überschrift.Text = "Überschrift"
					tst_Überschrift.Text = "Überschrift"
				End If
				'------------------------------------------------------------------------------
				LB_Kommentar.Text = iBSStr(GetItemID(INDEXform, "LB_Kommentar")).Trim
				tst_Kommentar.Text = LB_Kommentar.Text
				If LB_Kommentar.Text = "" Then
					LB_Kommentar.Text = "Kommentar"
					tst_Kommentar.Text = "Kommentar"
				End If
			Catch ex As Exception
				Dim myStackTrace As New StackTrace()
				Dim neu As New Fehlermeldung(myStackTrace, ex, False, "")
				Exit Sub
			End Try
		End Using
		' --------------------- ENDE hole Aufträge MATEX ----------------------------------------------------------
	End Sub
	'------------------------------------------------------------  
	Private Sub tst_Belegnummer_LostFocus(sender As Object, e As EventArgs) Handles tst_Belegnummer.LostFocus
		' Copies the edited caption to its label before calling L_SETZE_MT; the other four
		' handlers follow the same pattern for their own pairs.
		LB_Belegnummer.Text = tst_Belegnummer.Text
		Call L_SETZE_MT()
	End Sub
	Private Sub tst_Ausführung_LostFocus(sender As Object, e As EventArgs) Handles tst_Ausführung.LostFocus
		LB_Ausführung.Text = tst_Ausführung.Text
		Call L_SETZE_MT()
	End Sub
	Private Sub tst_UnserZeichen_LostFocus(sender As Object, e As EventArgs) Handles tst_UnserZeichen.LostFocus
		LB_UnserZeichen.Text = tst_UnserZeichen.Text
		Call L_SETZE_MT()
	End Sub
	Private Sub tst_Überschrift_LostFocus(sender As Object, e As EventArgs) Handles tst_Überschrift.LostFocus
		LB_Überschrift.Text = tst_Überschrift.Text
		Call L_SETZE_MT()
	End Sub
	Private Sub tst_Kommentar_LostFocus(sender As Object, e As EventArgs) Handles tst_Kommentar.LostFocus
		LB_Kommentar.Text = tst_Kommentar.Text
		Call L_SETZE_MT()
	End Sub

End Class
