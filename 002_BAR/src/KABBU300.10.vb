' Startup and settings persistence for the KABBU300 form. L_START reads the INI, applies the font
' choice, opens the DBIBS and KAIBS ODBC connections, loads saved settings and colors, and
' prepares data adapters for FIEINMAL, KABRKO and FIFIRMA before L_RK_LIST fills the RKANZ grid.
' L_SETZE_VG writes the current control states back into the shared KAVOR row for this form.
' DD_BKR_ValueChanged reloads the list whenever the DD_BKR selection changes, except while
' StartMerker is set.
Imports System.runtime.InteropServices.Marshal
Imports System.Diagnostics

Imports System.Runtime.InteropServices

Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports UFormat = GL.UFModule

Partial Public Class KABBU300
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Dim"


#End Region

#Region "Sub's u. Funktionen"

	''' <summary>
	''' Loads the KAVOR row keyed by form name and user "ALLE", rewrites its DRVOR string item by
	''' item with PutItemID, and saves it through daKAVOR. If no row exists, Rows(0) throws, the
	''' Catch reports the error, and nothing is saved.
	''' </summary>
	Private Sub L_SETZE_VG()
		'^P^--------------------------  L_SETZE_VG  -----------------------
		Dim cmdVOR As New Odbc.OdbcCommand
		Dim cb As Odbc.OdbcCommandBuilder
		Dim dr As DataRow

		cmdVOR.Parameters.Clear()
		Try
			cmdVOR.Connection = cnnPGMKAIBS
			' ODBC binds "?" placeholders by position, so the parameters must be added in this
			' order: PROGRAMM first, then BENUTZER.
			cmdVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
			cmdVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
			cmdVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
			cmdVOR.CommandType = CommandType.Text
			daKAVOR.SelectCommand = cmdVOR
			dtKAVOR.Clear()
			daKAVOR.Fill(dtKAVOR)


			' The builder derives the insert, update and delete commands from daKAVOR's select
			' command. Passing True names their parameters after the columns.
			cb = New Odbc.OdbcCommandBuilder(daKAVOR)
			daKAVOR.InsertCommand = cb.GetInsertCommand(True)
			daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
			daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

			Dim drvor As String = ""
			' Only the first matching row is used. DRVOR holds the settings as a single string of
			' keyed items, which the lines below update in place.
			drvor = dtKAVOR.Rows(0).Item("DRVOR")
			dr = dtKAVOR.Rows(0)

			'
			'----  Werte setzen  -----
			'
			UFormat.PutItemID(drvor, "X_POS", Me.Location.X)
			UFormat.PutItemID(drvor, "Y_POS", Me.Location.Y)
			UFormat.PutItemID(drvor, "BA_RECHNUNG", iBSInt(BA_RECHNUNG.Value))
			UFormat.PutItemID(drvor, "BA_GUTSCHRIFT", iBSInt(BA_GUTSCHRIFT.Value))
			UFormat.PutItemID(drvor, "BA_ARP", iBSInt(BA_ARP.Value))
			UFormat.PutItemID(drvor, "BA_SRP", iBSInt(BA_SRP.Value))
			UFormat.PutItemID(drvor, "BA_TSP", iBSInt(BA_TSP.Value))
			UFormat.PutItemID(drvor, "BA_SK", iBSInt(BA_SK.Value))
			UFormat.PutItemID(drvor, "BA_SK_GEM", iBSInt(BA_SK_GEM.Value))
			UFormat.PutItemID(drvor, "BA_SKG_GEM", iBSInt(BA_SKG_GEM.Value))
			UFormat.PutItemID(drvor, "BA_SKG", iBSInt(BA_SKG.Value))
			UFormat.PutItemID(drvor, "BA_ARS", iBSInt(BA_ARS.Value))
			UFormat.PutItemID(drvor, "BA_SRS", iBSInt(BA_SRS.Value))
			UFormat.PutItemID(drvor, "BA_TSS", iBSInt(BA_TSS.Value))
			UFormat.PutItemID(drvor, "BELEGKREIS", iBSInt(BELEGKREIS.Value))
			UFormat.PutItemID(drvor, "BELEGKREIS_AR", iBSInt(BELEGKREIS_AR.Value))
			UFormat.PutItemID(drvor, "BELEGKREIS_SR", iBSInt(BELEGKREIS_SR.Value))
			UFormat.PutItemID(drvor, "BELEGKREIS_TS", iBSInt(BELEGKREIS_TS.Value))
			' Checked states are stored as "T" or "F". The DRVOR item keys differ from some
			' control names, for example tsm_EXART_EXCEL is stored as EXART_EXCEL.
			If tsm_SCHRIST.Checked Then
				UFormat.PutItemID(drvor, "tsm_SCHRIST", "T")
			Else
				UFormat.PutItemID(drvor, "tsm_SCHRIST", "F")
			End If
			If tsm_KTR.Checked Then
				UFormat.PutItemID(drvor, "tsm_KTR", "T")
			Else
				UFormat.PutItemID(drvor, "tsm_KTR", "F")
			End If
			If CB_BUTE.Checked Then
				UFormat.PutItemID(drvor, "CB_BUTE", "T")
			Else
				UFormat.PutItemID(drvor, "CB_BUTE", "F")
			End If
			If tsm_EXART_EXCEL.Checked Then
				UFormat.PutItemID(drvor, "EXART_EXCEL", "T")
			Else
				UFormat.PutItemID(drvor, "EXART_EXCEL", "F")
			End If
			If tsm_EXART_PDF.Checked Then
				UFormat.PutItemID(drvor, "EXART_PDF", "T")
			Else
				UFormat.PutItemID(drvor, "EXART_PDF", "F")
			End If
			If CB_KTX.Checked Then
				UFormat.PutItemID(drvor, "CB_KTX", "T")
			Else
				UFormat.PutItemID(drvor, "CB_KTX", "F")
			End If

			' Assigning DRVOR marks the row as modified, so Update sends an UPDATE. PROGRAMM and
			' BENUTZER are set to the same values the query selected on.
			dr.Item("DRVOR") = drvor
			dr.Item("PROGRAMM") = Me.Name
			dr.Item("BENUTZER") = "ALLE"
			daKAVOR.Update(dtKAVOR)

		Catch ex As Exception
			' Errors are only reported through Fehlermeldung with the current stack trace. Nothing
			' is rethrown, so the caller continues.
			Dim st As New StackTrace()
			Dim f As New Fehlermeldung(st, ex, False)
		Finally
			If cmdVOR IsNot Nothing Then cmdVOR.Dispose()
		End Try

	End Sub
	''' <summary>
	''' Startup sequence for the form. The order matters: connections are opened before any query,
	''' and the saved settings and BK list are loaded before DD_BKR gets its value and the list is
	''' filled.
	''' </summary>
	Private Sub L_START()
		'^P^----------------------------  L_START  ----------------------------
		iBS_SetStatusText("")
		Me.Refresh()


		'Ini lesen

		KASOUT.START_INI()
		' This runs after KASOUT.START_INI. L_SCHRIST reads SCHRIST and the tsm_SCHRIST check
		' state.
		L_SCHRIST()

		Dim cmdFIEINMAL As Odbc.OdbcCommand
		Dim cmdKABRKO As Odbc.OdbcCommand
		Dim cmdFIFIRMA As Odbc.OdbcCommand

		With Me
            BAR_Subs.PALAB(CType(Me, Control))

            UPB.Width = 495
			UTOOLTIP.Enabled = TOOLTIP_EIN
			UTOOLTIP.InitialDelay = TT_DELAY
			' Both connections must open; if either fails, the method leaves here and none of the
			' later setup runs.
			Try
				cnnPGMDBIBS.ConnectionString = cnnStrgDBIBS
				cnnPGMDBIBS.Open()
				cnnPGMKAIBS.ConnectionString = cnnStrgKAIBS
				cnnPGMKAIBS.Open()
			Catch ex As Exception
				' A failed connection is recorded in DollarStatus, reported, and ends startup.
				DollarStatus = -999
				Dim st As New StackTrace()
				Dim f As New Fehlermeldung(st, ex, False)
				Exit Sub
			End Try
			Me.Text = Me_Text & " [" & AppVar.FIRMA & " " & BEZ_FIRMA & "]"
			iBS_SetStatusTextWidth(9999)
			iBS_StatusStrip.ForeColor = STATUS_FARBE_V
			iBS_StatusStrip.BackColor = STATUS_FARBE_H
			' On short screens the form height is capped. For example, SCREEN_VER 768 gives a
			' Height of 718. Panel1 is re-anchored to the top, left and right.
			If SCREEN_VER < 1024 Then
				Panel1.Anchor = AnchorStyles.Top + AnchorStyles.Left + AnchorStyles.Right
				Me.Height = SCREEN_VER - 50
			End If

			F7.ForeColor = F7_FARBE_V
			F7.BackColor = F7_FARBE_H
			F8.ForeColor = F8_FARBE_V
			F8.BackColor = F8_FARBE_H


			L_HOLE_VG()
			L_HOLE_BK()
			' Setting DD_BKR.Value raises DD_BKR_ValueChanged, which reloads the list only when
			' StartMerker is False.
			DD_BKR.Value = KABRK300_BKR
			L_PB_ANZ("AUS", 0)

			DD_BKR.Appearance.ForeColor = FARBE_WIF_V
			DD_BKR.Appearance.BackColor = FARBE_WIF_H
			FIRMA.Appearance.ForeColor = FARBE_WIF_V
			FIRMA.Appearance.BackColor = FARBE_WIF_H
			FIRMA.Value = AppVar.FIRMA

			'
			'----------------------------   FIEINMAl ---------------------------
			'
			cmdFIEINMAL = New Odbc.OdbcCommand
			cmdFIEINMAL.Parameters.Clear()
			Try
				cmdFIEINMAL.Connection = cnnPGMDBIBS
				cmdFIEINMAL.CommandText = "SELECT * FROM FIEINMAL WHERE FIRMA = -1"
				cmdFIEINMAL.CommandType = CommandType.Text
				daFIEINMAL.SelectCommand = cmdFIEINMAL
				dtFIEINMAL = New DataTable
				daFIEINMAL.Fill(dtFIEINMAL)
			Catch ex As Exception
				ASKText = ""
				UFormat.PutItemID(ASKText, "T0", "Die FIEINMAL existiert nicht. Eventuell ist keine FiBu angeschlossen.")
				UFormat.PutItemID(ASKText, "T1", "")
				UFormat.PutItemID(ASKText, "T2", "")
				UFormat.PutItemID(ASKText, "T3", "")
				UFormat.PutItemID(ASKText, "T4", "")
				UFormat.PutItemID(ASKText, "T5", "")
				UFormat.PutItemID(ASKText, "B0", "OK")
				UFormat.PutItemID(ASKText, "B1", "")
				UFormat.PutItemID(ASKText, "B2", "")
				UFormat.PutItemID(ASKText, "B3", "")
				UFormat.PutItemID(ASKText, "B4", "")
				UFormat.PutItemID(ASKText, "B5", "")
				UFormat.PutItemID(ASKText, "BI", "I")

				DollarStatus = 0
				ASK()
			Finally


			End Try

			' Builder failures here are swallowed. If the fill above failed, daFIEINMAL is left
			' without derived write commands.
			Try
				cbFIEINMAL = New Odbc.OdbcCommandBuilder(daFIEINMAL)
				daFIEINMAL.InsertCommand = cbFIEINMAL.GetInsertCommand(True)
				daFIEINMAL.UpdateCommand = cbFIEINMAL.GetUpdateCommand(True)
				daFIEINMAL.DeleteCommand = cbFIEINMAL.GetDeleteCommand(True)

			Catch ex As Exception

			Finally
			End Try

			'
			'----------------------------   KABRKO ---------------------------
			'
			cmdKABRKO = New Odbc.OdbcCommand
			cmdKABRKO.Parameters.Clear()
			Try
				cmdKABRKO.Connection = cnnPGMKAIBS
				cmdKABRKO.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = -1"
				cmdKABRKO.CommandType = CommandType.Text
				daKABRKO.SelectCommand = cmdKABRKO
				dtKABRKO = New DataTable
				daKABRKO.Fill(dtKABRKO)

			Catch ex As Exception
				Dim st As New StackTrace()
				Dim f As New Fehlermeldung(st, ex, False)
				Exit Sub
			Finally

			End Try

			Try
				cbKABRKO = New Odbc.OdbcCommandBuilder(daKABRKO)
				daKABRKO.InsertCommand = cbKABRKO.GetInsertCommand(True)
				daKABRKO.UpdateCommand = cbKABRKO.GetUpdateCommand(True)
				daKABRKO.DeleteCommand = cbKABRKO.GetDeleteCommand(True)

			Catch ex As Exception
				Dim st As New StackTrace()
				Dim f As New Fehlermeldung(st, ex, False)

				Exit Sub
			Finally

			End Try


			' FIFIRMA is read for the current company. An empty result and a failed query both
			' produce an OK-only info dialog, and startup continues.
			cmdFIFIRMA = New Odbc.OdbcCommand
			Try

				cmdFIFIRMA.Parameters.Clear()
				cmdFIFIRMA.Connection = cnnPGMDBIBS
				cmdFIFIRMA.CommandText = "SELECT * FROM FIFIRMA WHERE FIRMA = ?"
				cmdFIFIRMA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
				cmdFIFIRMA.CommandType = CommandType.Text
				daFIFIRMA.SelectCommand = cmdFIFIRMA
				dtFIFIRMA = New DataTable
				daFIFIRMA.Fill(dtFIFIRMA)

				If dtFIFIRMA.Rows.Count = 0 Then

					ASKText = ""
					UFormat.PutItemID(ASKText, "T0", "Keinen Satz in der FIFIRMA für BuMo gefunden!")
					UFormat.PutItemID(ASKText, "T1", "")
					UFormat.PutItemID(ASKText, "T2", "")
					UFormat.PutItemID(ASKText, "T3", "")
					UFormat.PutItemID(ASKText, "T4", "")
					UFormat.PutItemID(ASKText, "T5", "")
					UFormat.PutItemID(ASKText, "B0", "OK")
					UFormat.PutItemID(ASKText, "B1", "")
					UFormat.PutItemID(ASKText, "B2", "")
					UFormat.PutItemID(ASKText, "B3", "")
					UFormat.PutItemID(ASKText, "B4", "")
					UFormat.PutItemID(ASKText, "B5", "")
					UFormat.PutItemID(ASKText, "BI", "I")

					DollarStatus = 0
					ASK()
				End If
			Catch ex As Exception
				ASKText = ""
				UFormat.PutItemID(ASKText, "T0", "Die FIFIRMA existiert nicht. Eventuell ist keine FiBu angeschlossen.")
				UFormat.PutItemID(ASKText, "T1", "")
				UFormat.PutItemID(ASKText, "T2", "")
				UFormat.PutItemID(ASKText, "T3", "")
				UFormat.PutItemID(ASKText, "T4", "")
				UFormat.PutItemID(ASKText, "T5", "")
				UFormat.PutItemID(ASKText, "B0", "OK")
				UFormat.PutItemID(ASKText, "B1", "")
				UFormat.PutItemID(ASKText, "B2", "")
				UFormat.PutItemID(ASKText, "B3", "")
				UFormat.PutItemID(ASKText, "B4", "")
				UFormat.PutItemID(ASKText, "B5", "")
				UFormat.PutItemID(ASKText, "BI", "I")

				DollarStatus = 0
				ASK()
			Finally
				If cmdFIFIRMA IsNot Nothing Then cmdFIFIRMA.Dispose()
			End Try



			BUMO.Appearance.ForeColor = FARBE_WIF_V
			BUMO.Appearance.BackColor = FARBE_WIF_H
			' With no FIFIRMA row, Rows(0) throws and the exception is ignored, so BUMO keeps its
			' previous value.
			Try
				BUMO.Value = iBSDate(dtFIFIRMA.Rows(0).Item("BUMO"))
			Catch ex As Exception
			End Try

			BA_RECHNUNG.Appearance.ForeColor = FARBE_ANZ_V
			BA_RECHNUNG.Appearance.BackColor = FARBE_ANZ_H
			BA_GUTSCHRIFT.Appearance.ForeColor = FARBE_ANZ_V
			BA_GUTSCHRIFT.Appearance.BackColor = FARBE_ANZ_H
			BA_ARP.Appearance.ForeColor = FARBE_ANZ_V
			BA_ARP.Appearance.BackColor = FARBE_ANZ_H
			BA_SRP.Appearance.ForeColor = FARBE_ANZ_V
			BA_SRP.Appearance.BackColor = FARBE_ANZ_H
			BA_TSP.Appearance.ForeColor = FARBE_ANZ_V
			BA_TSP.Appearance.BackColor = FARBE_ANZ_H
			BA_SK.Appearance.ForeColor = FARBE_ANZ_V
			BA_SK.Appearance.BackColor = FARBE_ANZ_H
			BA_SK_GEM.Appearance.ForeColor = FARBE_ANZ_V
			BA_SK_GEM.Appearance.BackColor = FARBE_ANZ_H
			BA_SKG_GEM.Appearance.ForeColor = FARBE_ANZ_V
			BA_SKG_GEM.Appearance.BackColor = FARBE_ANZ_H
			BA_SKG.Appearance.ForeColor = FARBE_ANZ_V
			BA_SKG.Appearance.BackColor = FARBE_ANZ_H
			BA_ARS.Appearance.ForeColor = FARBE_ANZ_V
			BA_ARS.Appearance.BackColor = FARBE_ANZ_H
			BA_SRS.Appearance.ForeColor = FARBE_ANZ_V
			BA_SRS.Appearance.BackColor = FARBE_ANZ_H
			BA_TSS.Appearance.ForeColor = FARBE_ANZ_V
			BA_TSS.Appearance.BackColor = FARBE_ANZ_H
			BELEGKREIS.Appearance.ForeColor = FARBE_ANZ_V
			BELEGKREIS.Appearance.BackColor = FARBE_ANZ_H
			BELEGKREIS_AR.Appearance.ForeColor = FARBE_ANZ_V
			BELEGKREIS_AR.Appearance.BackColor = FARBE_ANZ_H
			BELEGKREIS_SR.Appearance.ForeColor = FARBE_ANZ_V
			BELEGKREIS_SR.Appearance.BackColor = FARBE_ANZ_H
			BELEGKREIS_TS.Appearance.ForeColor = FARBE_ANZ_V
			BELEGKREIS_TS.Appearance.BackColor = FARBE_ANZ_H

			' CB_KZ_D is checked before L_RK_LIST fills RKANZ.
			CB_KZ_D.Checked = True
			L_RK_LIST()

			' When VerbindungsOffizier is non-empty, its RN item names an invoice number. The
			' first grid row whose RENR matches gets DRUK ticked, and the loop stops at that
			' match.
			If VerbindungsOffizier <> "" Then
				Dim ReNr As String = UFormat.GetItemID(VerbindungsOffizier, "RN")
				For Each row As UltraGridRow In RKANZ.Rows
					If row.Cells("RENR").Value = ReNr Then
						row.Cells("DRUK").Value = True
						Exit For
					End If
				Next
			End If
		End With
	End Sub

	''' <summary>
	''' Bold is applied when SCHRIST is "Bold" or tsm_SCHRIST is checked. Regular is applied only
	''' when SCHRIST is "Regular" and the menu item is unchecked. Any other value leaves the fonts
	''' as they are. The loop covers only the form's direct Controls collection.
	''' </summary>
	Private Sub L_SCHRIST()
		If SCHRIST = "Bold" Then
			For Each con As Control In Me.Controls
				con.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
			Next
		ElseIf tsm_SCHRIST.Checked Then
			For Each con As Control In Me.Controls
				con.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
			Next
		ElseIf SCHRIST = "Regular" Then
			For Each con As Control In Me.Controls
				con.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
			Next
		End If
	End Sub

	''' <summary>
	''' While StartMerker is True the handler does nothing, so value changes made during setup do
	''' not reload the list. Otherwise ichbinzugange is reset to False before L_RK_LIST runs.
	''' </summary>
	Private Sub DD_BKR_ValueChanged(sender As Object, e As EventArgs) Handles DD_BKR.ValueChanged
		'^P^---------------------------  DD_BKR_ValueChanged  ------------------------------
		If StartMerker Then Exit Sub
		ichbinzugange = False
		L_RK_LIST()
	End Sub


#End Region



End Class
