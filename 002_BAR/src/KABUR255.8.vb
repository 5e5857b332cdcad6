' Builds the list tables TLTAB and EKTAB as a grouped report, and runs a few form helpers. L_GR150
' opens a group and adds an "Ü" header row. L_GR240 and L_GR250 close a level-4 or level-5 group:
' each adds an "S" subtotal row from running sums kept in form fields (k0..k9 per level, plus gp4
' and gp5), adds a blank "L" row, and then clears those sums. L_OZEIN looks up a position's text
' and printed number in KABPOS for that header. L_NR zeroes the cost-type totals through L_KA_UP,
' collects a number and position range, and opens the KABNR220 dialog. L_HOLE_BA builds a folder
' path from KABPRZ, and L_PB_ANZ sets up the progress bar UPB.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABUR255
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Maskenlogik"


	''' <summary>
	''' Listenansicht füllen (GRIDANZ)
	''' </summary>
	''' <remarks></remarks>
	Private Sub L_GR240()
		' With no open level-4 group there is no subtotal row, and nothing is reset, so the
		' running sums keep growing.
		If start_s4 = "" Then Exit Sub

		' Joins both group numbers into start_s3, so a level-5 number "01" and a level-4 number
		' "02" give "01.02".
		If start_s5 <> "" Then
			start_s3 = start_s5 & "." & start_s4
		Else
			If start_s4 <> "" Then start_s3 = start_s4
		End If

		' Only non-zero sums are formatted. A zero leaves the display string as the last reset set
		' it (""), so the cell shows empty instead of 0.00. Under an English culture, 1234567.5
		' formats as 1,234,567.50.
		If k0_st4 <> 0 Then k0_sa4 = k0_st4.ToString("###,###,##0.00")
		If k1_st4 <> 0 Then k1_sa4 = k1_st4.ToString("###,###,##0.00")
		If k2_st4 <> 0 Then k2_sa4 = k2_st4.ToString("###,###,##0.00")
		If k3_st4 <> 0 Then k3_sa4 = k3_st4.ToString("###,###,##0.00")
		If k4_st4 <> 0 Then k4_sa4 = k4_st4.ToString("###,###,##0.00")
		If k5_st4 <> 0 Then k5_sa4 = k5_st4.ToString("###,###,##0.00")
		If k6_st4 <> 0 Then k6_sa4 = k6_st4.ToString("###,###,##0.00")
		If k7_st4 <> 0 Then k7_sa4 = k7_st4.ToString("###,###,##0.00")
		If k8_st4 <> 0 Then k8_sa4 = k8_st4.ToString("###,###,##0.00")
		If k9_st4 <> 0 Then k9_sa4 = k9_st4.ToString("###,###,##0.00")

		' TLTAB takes 19 values: the kind "S", the group number, two blanks, the caption, ten
		' column sums, three blanks and the group total gp4. The "L" row after it has the same
		' count.
		TLTAB.Rows.Add("S",  start_s4, "", "", "Σ " & start_t4, _
					   k0_sa4, k1_sa4, k2_sa4, k3_sa4, k4_sa4, k5_sa4, k6_sa4, k7_sa4, k8_sa4, k9_sa4, "", "", "", gp4.ToString("###,###,##0.00"))
		TLTAB.Rows.Add("L", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
		' EKTAB takes 14 values. Of the ten sums, only the first column (k0) goes in, at the tenth
		' place, and gp4 goes last.
		EKTAB.Rows.Add("S",  start_s4, "", "", "Σ " & start_t4, _
					   "", "", "", "", k0_sa4, "", "", "", gp4.ToString("###,###,##0.00"))
		EKTAB.Rows.Add("L")

		' Clears gp4 and levels 1 to 4 only. The level-5 sums and gp5 stay, so the enclosing group
		' keeps adding up until L_GR250 closes it.
		gp4 = 0
		k0_st1 = 0
		k0_sa1 = ""
		k1_st1 = 0
		k1_sa1 = ""
		k2_st1 = 0
		k2_sa1 = ""
		k3_st1 = 0
		k3_sa1 = ""
		k4_st1 = 0
		k4_sa1 = ""
		k5_st1 = 0
		k5_sa1 = ""
		k6_st1 = 0
		k6_sa1 = ""
		k7_st1 = 0
		k7_sa1 = ""
		k8_st1 = 0
		k8_sa1 = ""
		k9_st1 = 0
		k9_sa1 = ""

		k0_st2 = 0
		k0_sa2 = ""
		k1_st2 = 0
		k1_sa2 = ""
		k2_st2 = 0
		k2_sa2 = ""
		k3_st2 = 0
		k3_sa2 = ""
		k4_st2 = 0
		k4_sa2 = ""
		k5_st2 = 0
		k5_sa2 = ""
		k6_st2 = 0
		k6_sa2 = ""
		k7_st2 = 0
		k7_sa2 = ""
		k8_st2 = 0
		k8_sa2 = ""
		k9_st2 = 0
		k9_sa2 = ""

		k0_st3 = 0
		k0_sa3 = ""
		k1_st3 = 0
		k1_sa3 = ""
		k2_st3 = 0
		k2_sa3 = ""
		k3_st3 = 0
		k3_sa3 = ""
		k4_st3 = 0
		k4_sa3 = ""
		k5_st3 = 0
		k5_sa3 = ""
		k6_st3 = 0
		k6_sa3 = ""
		k7_st3 = 0
		k7_sa3 = ""
		k8_st3 = 0
		k8_sa3 = ""
		k9_st3 = 0
		k9_sa3 = ""

		k0_st4 = 0
		k0_sa4 = ""
		k1_st4 = 0
		k1_sa4 = ""
		k2_st4 = 0
		k2_sa4 = ""
		k3_st4 = 0
		k3_sa4 = ""
		k4_st4 = 0
		k4_sa4 = ""
		k5_st4 = 0
		k5_sa4 = ""
		k6_st4 = 0
		k6_sa4 = ""
		k7_st4 = 0
		k7_sa4 = ""
		k8_st4 = 0
		k8_sa4 = ""
		k9_st4 = 0
		k9_sa4 = ""

	End Sub
	Private Sub L_GR150()
		Dim _DOZ As String
		Dim _Oz_Bez As String

		' The G_ST5 filled by this call becomes start_s5, the number that L_GR250 later writes in
		' the level-5 subtotal row.
		_Oz_Bez = "" : _DOZ = "" : Call KAS113.KAS113_RSHIFT(G_DROZ, _DOZ, G_ST5, "", "", "", "", "", "")
		' G_DROZ is passed as both the lookup number and the printed number. If the KABPOS row has
		' a DRUCK_OZ, G_DROZ is replaced by it before the header rows below are added.
		Call L_OZEIN(G_DROZ, _Oz_Bez, G_DROZ)
		start_s5 = G_ST5  : start_t5 = _Oz_Bez
		' Opening a level-5 group starts every level, 1 through 5, from zero.
		k0_st1 = 0 : k0_sa1 = "" : k1_st1 = 0 : k1_sa1 = "" : k2_st1 = 0 : k2_sa1 = "" : k3_st1 = 0 : k3_sa1 = ""
		k4_st1 = 0 : k4_sa1 = "" : k5_st1 = 0 : k5_sa1 = "" : k6_st1 = 0 : k6_sa1 = "" : k7_st1 = 0 : k7_sa1 = ""
		k8_st1 = 0 : k8_sa1 = "" : k9_st1 = 0 : k9_sa1 = ""
		k0_st2 = 0 : k0_sa2 = "" : k1_st2 = 0 : k1_sa2 = "" : k2_st2 = 0 : k2_sa2 = "" : k3_st2 = 0 : k3_sa2 = ""
		k4_st2 = 0 : k4_sa2 = "" : k5_st2 = 0 : k5_sa2 = "" : k6_st2 = 0 : k6_sa2 = "" : k7_st2 = 0 : k7_sa2 = ""
		k8_st2 = 0 : k8_sa2 = "" : k9_st2 = 0 : k9_sa2 = ""
		k0_st3 = 0 : k0_sa3 = "" : k1_st3 = 0 : k1_sa3 = "" : k2_st3 = 0 : k2_sa3 = "" : k3_st3 = 0 : k3_sa3 = ""
		k4_st3 = 0 : k4_sa3 = "" : k5_st3 = 0 : k5_sa3 = "" : k6_st3 = 0 : k6_sa3 = "" : k7_st3 = 0 : k7_sa3 = ""
		k8_st3 = 0 : k8_sa3 = "" : k9_st3 = 0 : k9_sa3 = ""
		k0_st4 = 0 : k0_sa4 = "" : k1_st4 = 0 : k1_sa4 = "" : k2_st4 = 0 : k2_sa4 = "" : k3_st4 = 0 : k3_sa4 = ""
		k4_st4 = 0 : k4_sa4 = "" : k5_st4 = 0 : k5_sa4 = "" : k6_st4 = 0 : k6_sa4 = "" : k7_st4 = 0 : k7_sa4 = ""
		k8_st4 = 0 : k8_sa4 = "" : k9_st4 = 0 : k9_sa4 = ""
		k0_st5 = 0 : k0_sa5 = "" : k1_st5 = 0 : k1_sa5 = "" : k2_st5 = 0 : k2_sa5 = "" : k3_st5 = 0 : k3_sa5 = ""
		k4_st5 = 0 : k4_sa5 = "" : k5_st5 = 0 : k5_sa5 = "" : k6_st5 = 0 : k6_sa5 = "" : k7_st5 = 0 : k7_sa5 = ""
		k8_st5 = 0 : k8_sa5 = "" : k9_st5 = 0 : k9_sa5 = ""

		'..................................................................................zwischensummen


		TLTAB.Rows.Add("Ü", G_DROZ , "", "", _Oz_Bez)
		' EKTAB gets the same header as TLTAB, so both tables keep the same group rows.
		EKTAB.Rows.Add("Ü", G_DROZ, "", "", _Oz_Bez)

	End Sub
	Private Sub L_GR250()
		' start_s5 is set by L_GR150. While it is empty, no level-5 subtotal row is written and no
		' sums are cleared.
		If start_s5 = "" Then Exit Sub
		If k0_st5 <> 0 Then k0_sa5 = k0_st5.ToString("###,###,##0.00")
		If k1_st5 <> 0 Then k1_sa5 = k1_st5.ToString("###,###,##0.00")
		If k2_st5 <> 0 Then k2_sa5 = k2_st5.ToString("###,###,##0.00")
		If k3_st5 <> 0 Then k3_sa5 = k3_st5.ToString("###,###,##0.00")
		If k4_st5 <> 0 Then k4_sa5 = k4_st5.ToString("###,###,##0.00")
		If k5_st5 <> 0 Then k5_sa5 = k5_st5.ToString("###,###,##0.00")
		If k6_st5 <> 0 Then k6_sa5 = k6_st5.ToString("###,###,##0.00")
		If k7_st5 <> 0 Then k7_sa5 = k7_st5.ToString("###,###,##0.00")
		If k8_st5 <> 0 Then k8_sa5 = k8_st5.ToString("###,###,##0.00")
		If k9_st5 <> 0 Then k9_sa5 = k9_st5.ToString("###,###,##0.00")

		TLTAB.Rows.Add("S", start_s5, "", "", "Σ " & start_t5, _
					   k0_sa5, k1_sa5, k2_sa5, k3_sa5, k4_sa5, k5_sa5, k6_sa5, k7_sa5, k8_sa5, k9_sa5, "", "", "", gp5.ToString("###,###,##0.00"))
		TLTAB.Rows.Add("L", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
		EKTAB.Rows.Add("S", start_s5, "", "", "Σ " & start_t5, _
					   "", "", "", "", k0_sa5, "", "", "", gp5.ToString("###,###,##0.00"))
		EKTAB.Rows.Add("L")

		' Clears gp5 and all five levels, but leaves gp4 as it stands.
		gp5 = 0
		k0_st1 = 0
		k0_sa1 = ""
		k1_st1 = 0
		k1_sa1 = ""
		k2_st1 = 0
		k2_sa1 = ""
		k3_st1 = 0
		k3_sa1 = ""
		k4_st1 = 0
		k4_sa1 = ""
		k5_st1 = 0
		k5_sa1 = ""
		k6_st1 = 0
		k6_sa1 = ""
		k7_st1 = 0
		k7_sa1 = ""
		k8_st1 = 0
		k8_sa1 = ""
		k9_st1 = 0
		k9_sa1 = ""

		k0_st2 = 0
		k0_sa2 = ""
		k1_st2 = 0
		k1_sa2 = ""
		k2_st2 = 0
		k2_sa2 = ""
		k3_st2 = 0
		k3_sa2 = ""
		k4_st2 = 0
		k4_sa2 = ""
		k5_st2 = 0
		k5_sa2 = ""
		k6_st2 = 0
		k6_sa2 = ""
		k7_st2 = 0
		k7_sa2 = ""
		k8_st2 = 0
		k8_sa2 = ""
		k9_st2 = 0
		k9_sa2 = ""

		k0_st3 = 0
		k0_sa3 = ""
		k1_st3 = 0
		k1_sa3 = ""
		k2_st3 = 0
		k2_sa3 = ""
		k3_st3 = 0
		k3_sa3 = ""
		k4_st3 = 0
		k4_sa3 = ""
		k5_st3 = 0
		k5_sa3 = ""
		k6_st3 = 0
		k6_sa3 = ""
		k7_st3 = 0
		k7_sa3 = ""
		k8_st3 = 0
		k8_sa3 = ""
		k9_st3 = 0
		k9_sa3 = ""

		k0_st4 = 0
		k0_sa4 = ""
		k1_st4 = 0
		k1_sa4 = ""
		k2_st4 = 0
		k2_sa4 = ""
		k3_st4 = 0
		k3_sa4 = ""
		k4_st4 = 0
		k4_sa4 = ""
		k5_st4 = 0
		k5_sa4 = ""
		k6_st4 = 0
		k6_sa4 = ""
		k7_st4 = 0
		k7_sa4 = ""
		k8_st4 = 0
		k8_sa4 = ""
		k9_st4 = 0
		k9_sa4 = ""

		k0_st5 = 0
		k0_sa5 = ""
		k1_st5 = 0
		k1_sa5 = ""
		k2_st5 = 0
		k2_sa5 = ""
		k3_st5 = 0
		k3_sa5 = ""
		k4_st5 = 0
		k4_sa5 = ""
		k5_st5 = 0
		k5_sa5 = ""
		k6_st5 = 0
		k6_sa5 = ""
		k7_st5 = 0
		k7_sa5 = ""
		k8_st5 = 0
		k8_sa5 = ""
		k9_st5 = 0
		k9_sa5 = ""


	End Sub
	''' <summary>
	''' Reads one position from KABPOS, returning its text in _bez and its printed number in _doz.
	''' </summary>
	Private Sub L_OZEIN(ByRef _oz As String, ByRef _bez As String, ByRef _doz As String)

		Dim CMD3 As OdbcCommand
		CMD3 = New OdbcCommand
		' Errors are reported. _bez and _doz keep whatever they held when the failure
		' occurred.
		Try

			With CMD3
				.Parameters.Clear()

				.Connection = cnnPGMKAIBS

				' ODBC placeholders are positional, so the Add calls must stay in the same order
				' as the question marks. KZ_STUFE is bound as the fourth.
				.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KZ_STUFE = ?"
				.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
				.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
				.Parameters.Add("OZ", OdbcType.Char).Value = _oz
				DBZugriff.MacheCmdParameterBool(CMD3, "KZ_STUFE", True)
				.CommandType = CommandType.Text
			End With

			daKABPOS_1.SelectCommand = CMD3
			dtKABPOS_1 = New DataTable
			daKABPOS_1.Fill(dtKABPOS_1)

			' With no match, _bez becomes "????" and _doz is left unchanged. Exiting inside Try
			' still runs Finally, which disposes CMD3.
			If dtKABPOS_1.Rows.Count = 0 Then _bez = "????"  : Exit Sub
			_bez = iBSStr(dtKABPOS_1.Rows(0)("TEXT")).Trim


			'Übernimmt die Stellen der gefundenen Position
			Call KAS113.KAS113_LSHIFT(CStr(dtKABPOS_1.Rows(0)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _doz)

			' A non-blank DRUCK_OZ overrides the number filled by KAS113_LSHIFT above. If there
			' are several rows, only the first is used.
			If iBSStr(dtKABPOS_1.Rows(0)("DRUCK_OZ")).Trim <> "" Then
				_doz = iBSStr(dtKABPOS_1.Rows(0)("DRUCK_OZ")).Trim
			End If


		Catch ex As Exception
			Dim ST As New StackTrace
			Dim _Fehlermeldung As New Fehlermeldung(ST, ex, False, "")
		Finally
			If Not CMD3 Is Nothing Then
				CMD3.Dispose()
			End If
		End Try

	End Sub
	Private Sub L_NR()
		Dim Nachtrag_RE As KABNR220

		UPB.Visible = False

		Try
			' An archived project ("T") ends here, before any totals are zeroed. A lookup that
			' throws, for example when dtKASPST has no rows, is ignored and processing continues.
			If iBSStr(dtKASPST.Rows(0)("ARCHIV")).Trim = "T" Then Exit Sub
		Catch ex As Exception
		End Try

		' Cost-type totals are set to zero before the dialog opens.
		Call L_KA_UP()

		'....Eingaben übertragen - also in Klasse speichern...................................................
		If SB_NRVON.Value > 0 Then Nachtrag_Von = CInt(SB_NRVON.Value)
		If SB_NRBIS.Value > 0 Then Nachtrag_Bis = CInt(SB_NRBIS.Value)

		' Without position input, the range comes from the marked grid rows in grid order. The
		' first marked row sets both ends, and each later one moves Position_Bis. For marked rows
		' 01.10, 01.20 and 02.05 the range is 01.10 to 02.05. A row whose cells throw is skipped.
		If P_TRE = False Then  'keine Positionseingabe
			Position_Von = "" : Position_Bis = ""
			For Each _row As UltraGridRow In OZANZ.Rows
				Try
					If _row.Cells("MARK").Value = True Then
						If Position_Von = "" Then
							Position_Von = _row.Cells("OZ__").Value  : Position_Bis = _row.Cells("OZ__").Value
						Else
							Position_Bis = _row.Cells("OZ__").Value
						End If
					End If
				Catch ex As Exception
				End Try
			Next
		End If

		Nachtrag_RE = New KABNR220

		' LV wins over VA, and with neither checked the mode is FA.
		If tsm_MH_LV.Checked = True Then
			Nachtrag_RE.KABZG220_MH = "LV"
		ElseIf tsm_MH_VA.Checked = True Then
			Nachtrag_RE.KABZG220_MH = "VA"
		Else : Nachtrag_RE.KABZG220_MH = "FA"
		End If

		Nachtrag_RE.ShowInTaskbar = False

		Try
			' The form is disabled while the modal dialog runs. Finally re-enables it even when
			' ShowDialog fails.
			Me.Enabled = False
			Nachtrag_RE.ShowDialog()
			Nachtrag_RE.Dispose()

		Catch ex As Exception
			Dim ST As New StackTrace
			Dim _Fehlermeldung As New Fehlermeldung(ST, ex, False, "")
		Finally
			Me.Enabled = True
		End Try

		UPB.Visible = True
		' Clears the shared range so the next call does not inherit it.
		Nachtrag_Von = 0 : Nachtrag_Bis = 0
		Position_Von = "" : Position_Bis = ""
	End Sub
	Public Sub L_KA_UP()

		Dim CMD3 As OdbcCommand

		iBS_SetStatusText("Nullsetzen der Kostenarten aktiv...")
		Me.Refresh()

		CMD3 = New OdbcCommand
		Try
			With CMD3
				.Parameters.Clear()
				.Connection = cnnPGMKAIBS
				' Loads the project's cost types into dtKABKOA, which the loop and the Update call
				' below reuse.
				.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
				.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
				.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

				.CommandType = CommandType.Text
			End With


			daKABKOA.SelectCommand = CMD3
			dtKABKOA = New DataTable
			daKABKOA.Fill(dtKABKOA)

			' With no cost types, the message box is built through PutItemID keys and shown by
			' ASK. The status text set above is not cleared on this path.
			If dtKABKOA.Rows.Count = 0 Then
				ASKText = ""
				PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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
				Call ASK()
				Exit Sub
			End If

		Catch ex As Exception
			Dim ST As New StackTrace
			Dim _Fehlermeldung As New Fehlermeldung(ST, ex, False, "")
			Exit Sub
		Finally
			If Not CMD3 Is Nothing Then
				CMD3.Dispose()
			End If
		End Try

		Dim _idx As Integer

		' Sets sixteen amount and hour columns to 0 in memory. Nothing reaches the database until
		' the Update call below.
		For _idx = 0 To dtKABKOA.Rows.Count - 1
			dtKABKOA.Rows(_idx)("KOS_D") = 0
			dtKABKOA.Rows(_idx)("KOS_I") = 0
			dtKABKOA.Rows(_idx)("KOS_U") = 0
			dtKABKOA.Rows(_idx)("KOS_F") = 0
			dtKABKOA.Rows(_idx)("KOS_V") = 0
			dtKABKOA.Rows(_idx)("KOS_NEP") = 0
			dtKABKOA.Rows(_idx)("KOS_VA") = 0
			dtKABKOA.Rows(_idx)("KOS_FA") = 0
			dtKABKOA.Rows(_idx)("KOS_GS") = 0
			dtKABKOA.Rows(_idx)("KOS_IST") = 0
			dtKABKOA.Rows(_idx)("STUNDEN") = 0
			dtKABKOA.Rows(_idx)("STUNDEN_F") = 0
			dtKABKOA.Rows(_idx)("STD_VA") = 0
			dtKABKOA.Rows(_idx)("STD_FA") = 0
			dtKABKOA.Rows(_idx)("STD_GS") = 0
			dtKABKOA.Rows(_idx)("STD_IST") = 0

		Next

		Try
			' On failure the error is reported and the status text stays as it was.
			daKABKOA.Update(dtKABKOA)
		Catch ex As Exception
			Dim ST As New StackTrace
			Dim _Fehlermeldung As New Fehlermeldung(ST, ex, False, "")
			Exit Sub
		End Try

		iBS_SetStatusText("")
		Me.Refresh()

	End Sub
	Private Sub tsm_SW_Click(sender As Object, e As System.EventArgs) Handles tsm_SW.Click
		' Clicking tsm_SW only opens the tsm_OPTIONEN drop-down.
		tsm_OPTIONEN.ShowDropDown()
	End Sub
	Private Sub L_HOLE_BA()

		Dim _var As String

		' BAUAKTE_PROJEKT stays unchanged when BAUAKTE is empty.
		If BAUAKTE = "" Then Exit Sub
		' Cleared first, so every later early exit leaves an empty path.
		BAUAKTE_PROJEKT = "" : _var = ""

		Dim CMD3 As OdbcCommand
		CMD3 = New OdbcCommand
		CMD3.Parameters.Clear()
		Try

			With CMD3

				.Connection = cnnPGMKAIBS

				.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
				.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
				.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

				.CommandType = CommandType.Text
			End With

			daKABPRZ.SelectCommand = CMD3
			dtKABPRZ = New DataTable
			daKABPRZ.Fill(dtKABPRZ)

			If dtKABPRZ.Rows.Count = 0 Then Exit Sub

			' Reads the BAUAKTE entry from the DATEN field of the first KABPRZ row.
			_var = iBSStr(UFModule.GetItemID(CStr(dtKABPRZ.Rows(0)("DATEN")), "BAUAKTE"))
			' Values shorter than four characters produce no path. With BAUAKTE "BASE", entry
			' "P100" and BAUAKTE_PR "Plan", the result is BASE\P100\Plan. Without BAUAKTE_PR it is
			' BASE\P100.
			If _var.Length < 4 Then Exit Sub
			If iBSStr(BAUAKTE_PR).Trim = "" Then
				BAUAKTE_PROJEKT = BAUAKTE & "\" & _var
			Else
				BAUAKTE_PROJEKT = BAUAKTE & "\" & _var & "\" & BAUAKTE_PR
			End If


		Catch ex As Exception
			Dim ST As New StackTrace
			Dim _Fehlermeldung As New Fehlermeldung(ST, ex, False, "")
			Exit Sub
		Finally
			If Not CMD3 Is Nothing Then
				CMD3.Dispose()
			End If
		End Try

	End Sub
	Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

		' "AUS" hides the bar and skips the rest of the setup.
		If ART = "AUS" Then UPB.Hide() : Exit Sub

		UPB.Value = 0
		' The bar fills the panel width left over after F7, F8 and F11.
		UPB.Width = DRANZ_PANEL.Width - F7.Width - F8.Width - F11.Width
		UPB.Show()
		UPB.Maximum = V_MAX

		' UPB_WIN keeps the themed look. Otherwise the colours UPB_FARBE_V and UPB_FARBE_H apply.
		If UPB_WIN = True Then
			UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
		Else
			UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel
			UPB.FillAppearance.ForeColor = UPB_FARBE_V
			UPB.FillAppearance.BackColor = UPB_FARBE_H
		End If

		' A step of 1 lets each PerformStep move one unit toward V_MAX.
		UPB.Step = 1

	End Sub

#End Region

End Class
