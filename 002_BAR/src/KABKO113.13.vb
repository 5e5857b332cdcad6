' Sets up the KABKO113 form when it starts and handles two of its menu options. L_START runs a
' fixed sequence: fonts via L_SCHRIST, the two ODBC connections, panel and status bar layout, and
' the first loads through the L_HOLE_ and L_ANZ_ helpers. It then prepares one adapter for each
' KAIBS table: a query with FIRMA = -1 gives the table its columns, and OdbcCommandBuilder derives
' the insert, update and delete commands from it. The da, dt and cb objects are form-level fields,
' and StartMerker is set to True while this setup runs. tsm_SW_Click either paints the ZIANZ grid
' black on white or calls L_ANZ_ZOZ again.
Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc
Imports CommonTools
Imports WinTools
Imports iBSControls
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GL
Imports WW
Imports System.Runtime.InteropServices

Partial Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Properties & Variables"

	''' <summary>
	''' The steps run in a fixed order. Any Try block below that reports an error ends the sub with
	''' Exit Sub, which skips everything after it: the remaining tables, the tooltip and colour
	''' setup, the reset of StartMerker and the RTF check.
	''' </summary>
	Public Sub L_START()

        Call START_INI()
		Call L_SCHRIST()

        Call PALAB(Me)
        ' StartMerker stays True from here until the colour setup near the end. If one of the
        ' reporting blocks exits early, it is never set back to False.
        StartMerker = True

        tsb_KOAB_PR.BackColor = HeaderFarbe
        tsb_KOAB_ST.BackColor = HeaderFarbe

        ' Both connections are opened in one Try, so if the DBIBS open throws, the KAIBS open is
        ' never tried. The failure is not reported. DollarStatus records it, and setup carries on
        ' with the queries below.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch exc As Exception
            DollarStatus = -999
        End Try

        ' PRANZ and OZANZ are docked to Fill while they are hidden, so either one fills its
        ' container when it is shown later. ZIANZ and QUANZ are only hidden and keep their
        ' designer layout.
        PRANZ.Hide()
        PRANZ.Dock = DockStyle.Fill

        ZIANZ.Hide()
        QUANZ.Hide()

        OZANZ.Hide()
        OZANZ.Dock = DockStyle.Fill

		Me.Text = Me_Text

        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' On screens less than 1024 pixels high, the form is shrunk to fit. For example, 768 gives
        ' a height of 718. Panel1 is anchored without its bottom edge, so it does not stretch to
        ' the lower border of the shorter form.
        If SCREEN_VER < 1024 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        Call L_PB_ANZ("AUS", 0)

        Call L_HOLE_VG()

        Call L_HOLE_RTF()

        ' L_HOLE_PR gets an empty Projekt. ZProjekt is taken from PROJEKT_NR, not from Projekt,
        ' and it must be set before L_ANZ_ZPR runs, which reads the display after it.
        Dim Projekt As String = ""
        Call L_HOLE_PR(Projekt)
        ZProjekt = PROJEKT_NR
        Call L_ANZ_ZPR()

        Call L_ANZ_ZOZ()

        Call L_ANZ_QPR()

        ' Projekt is overwritten with a fixed colon-separated key before L_ANZ_QOZ. Whatever
        ' L_HOLE_PR left in it is therefore not passed on here.
        Projekt = "   :   :   :   :   :        :999"
        Call L_ANZ_QOZ(Projekt)

        '' Angebotspositionen KAUFTRAG
        Dim cmdKABPOS As New OdbcCommand
        ' Each table below follows the same two steps. First, the FIRMA = -1 SELECT fills a new
        ' DataTable with the table's columns through the adapter. Second, OdbcCommandBuilder
        ' derives insert, update and delete from that SelectCommand. The second step depends on
        ' the first having assigned SelectCommand. Passing True names the parameters after the
        ' columns. Update and delete generation throws if the select returns no key column.
        cmdKABPOS.Parameters.Clear()
        Try
            With cmdKABPOS
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            ' On failure, the stack trace and the exception are handed to GL.Fehlermeldung and
            ' L_START stops. Every table after this one is left without an adapter setup.
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try
        ' This runs only if the schema load above succeeded, because that block exits otherwise.
        ' The builder is kept in cbKABPOS, alongside the commands it produced.
        Try
            With daKABPOS
                cbKABPOS = New OdbcCommandBuilder(daKABPOS)
                .InsertCommand = cbKABPOS.GetInsertCommand(True)
                .UpdateCommand = cbKABPOS.GetUpdateCommand(True)
                .DeleteCommand = cbKABPOS.GetDeleteCommand(True)
            End With
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try

        '' OFFERTEN POSITIONEN KAUFTRAG
        Dim cmdOKABPOS As New OdbcCommand
        cmdOKABPOS.Parameters.Clear()
        Try
            With cmdOKABPOS
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM OKABPOS WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daOKABPOS.SelectCommand = cmdOKABPOS
            dtOKABPOS = New DataTable
            daOKABPOS.Fill(dtOKABPOS)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try
        Try
            With daOKABPOS
                cbOKABPOS = New OdbcCommandBuilder(daOKABPOS)
                .InsertCommand = cbOKABPOS.GetInsertCommand(True)
                .UpdateCommand = cbOKABPOS.GetUpdateCommand(True)
                .DeleteCommand = cbOKABPOS.GetDeleteCommand(True)
            End With
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try

        ''Bestellpositionen
        Dim cmdKABPON As New OdbcCommand
        cmdKABPON.Parameters.Clear()
        Try
            With cmdKABPON
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPON WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABPON.SelectCommand = cmdKABPON
            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try
        Try
            With daKABPON
                cbKABPON = New OdbcCommandBuilder(daKABPON)
                .InsertCommand = cbKABPON.GetInsertCommand(True)
                .UpdateCommand = cbKABPON.GetUpdateCommand(True)
                .DeleteCommand = cbKABPON.GetDeleteCommand(True)
            End With
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try

        '' Termine KAUFTRAG
        Dim cmdKABPOT As New OdbcCommand
        cmdKABPOT.Parameters.Clear()
        ' Unlike the reporting blocks, KABPOT, KABPOV, KABME4 and KABKTM ignore any exception in
        ' both steps. A failure there is neither reported nor stops setup, and the next table is
        ' still prepared.
        Try
            With cmdKABPOT
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOT WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABPOT.SelectCommand = cmdKABPOT
            dtKABPOT = New DataTable
            daKABPOT.Fill(dtKABPOT)
        Catch ex As Exception
        Finally
        End Try
        Try
            With daKABPOT
                cbKABPOT = New OdbcCommandBuilder(daKABPOT)
                .InsertCommand = cbKABPOT.GetInsertCommand(True)
                .UpdateCommand = cbKABPOT.GetUpdateCommand(True)
                .DeleteCommand = cbKABPOT.GetDeleteCommand(True)
            End With
        Catch ex As Exception
        Finally
        End Try

        '' Versandadressen bei Bestellung
        Dim cmdKABPOV As New OdbcCommand
        cmdKABPOV.Parameters.Clear()
        Try
            With cmdKABPOV
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOV WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABPOV.SelectCommand = cmdKABPOV
            dtKABPOV = New DataTable
            daKABPOV.Fill(dtKABPOV)
        Catch ex As Exception
        Finally
        End Try
        Try
            With daKABPOV
                cbKABPOV = New OdbcCommandBuilder(daKABPOV)
                .InsertCommand = cbKABPOV.GetInsertCommand(True)
                .UpdateCommand = cbKABPOV.GetUpdateCommand(True)
                .DeleteCommand = cbKABPOV.GetDeleteCommand(True)
            End With
        Catch ex As Exception
        Finally
        End Try

        '' Standardtexte KAUFTRAG
        Dim cmdKABTL As New OdbcCommand
        cmdKABTL.Parameters.Clear()
        Try
            With cmdKABTL
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABTL.SelectCommand = cmdKABTL
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try
        Try
            With daKABTL
                cbKABTL = New OdbcCommandBuilder(daKABTL)
                .InsertCommand = cbKABTL.GetInsertCommand(True)
                .UpdateCommand = cbKABTL.GetUpdateCommand(True)
                .DeleteCommand = cbKABTL.GetDeleteCommand(True)
            End With
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try

        'Change von Kaeuferauftäge 06.02.2017
        Dim cmdKABEKT As New OdbcCommand
        cmdKABEKT.Parameters.Clear()
        Try
            With cmdKABEKT
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABEKT.SelectCommand = cmdKABEKT
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try
        Try
            With daKABEKT
                cbKABEKT = New OdbcCommandBuilder(daKABEKT)
                .InsertCommand = cbKABEKT.GetInsertCommand(True)
                .UpdateCommand = cbKABEKT.GetUpdateCommand(True)
                .DeleteCommand = cbKABEKT.GetDeleteCommand(True)
            End With
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try

        'Change von Kaeuferauftäge 06.02.2017
        Dim cmdKABMEK As New OdbcCommand
        cmdKABMEK.Parameters.Clear()
        Try
            With cmdKABMEK
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABMEK.SelectCommand = cmdKABMEK
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try
        Try
            With daKABMEK
                cbKABMEK = New OdbcCommandBuilder(daKABMEK)
                .InsertCommand = cbKABMEK.GetInsertCommand(True)
                .UpdateCommand = cbKABMEK.GetUpdateCommand(True)
                .DeleteCommand = cbKABMEK.GetDeleteCommand(True)
            End With
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try

        '' Mahnungen
        Dim cmdKABMED As New OdbcCommand
        cmdKABMED.Parameters.Clear()
        Try
            With cmdKABMED
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMED WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABMED.SelectCommand = cmdKABMED
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try
        Try
            With daKABMED
                cbKABMED = New OdbcCommandBuilder(daKABMED)
                .InsertCommand = cbKABMED.GetInsertCommand(True)
                .UpdateCommand = cbKABMED.GetUpdateCommand(True)
                .DeleteCommand = cbKABMED.GetDeleteCommand(True)
            End With
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try

        ''Bestellentschädigung
        Dim cmdKABME4 As New OdbcCommand
        cmdKABME4.Parameters.Clear()
        Try
            With cmdKABME4
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABME4 WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABME4.SelectCommand = cmdKABME4
            dtKABME4 = New DataTable
            daKABME4.Fill(dtKABME4)
        Catch ex As Exception
        Finally
        End Try
        Try
            With daKABME4
                cbKABME4 = New OdbcCommandBuilder(daKABME4)
                .InsertCommand = cbKABME4.GetInsertCommand(True)
                .UpdateCommand = cbKABME4.GetUpdateCommand(True)
                .DeleteCommand = cbKABME4.GetDeleteCommand(True)
            End With
        Catch ex As Exception
        Finally
        End Try

        'Angebotfazez
        Dim cmdKABKTM As New OdbcCommand
        cmdKABKTM.Parameters.Clear()
        Try
            With cmdKABKTM
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABKTM WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABKTM.SelectCommand = cmdKABKTM
            dtKABKTM = New DataTable
            daKABKTM.Fill(dtKABKTM)
        Catch ex As Exception
        Finally
        End Try
        Try
            With daKABKTM
                cbKABKTM = New OdbcCommandBuilder(daKABKTM)
                .InsertCommand = cbKABKTM.GetInsertCommand(True)
                .UpdateCommand = cbKABKTM.GetUpdateCommand(True)
                .DeleteCommand = cbKABKTM.GetDeleteCommand(True)
            End With
        Catch ex As Exception
        Finally
        End Try


        'Job 3414 change für alte Funktion vom Programm KABKO113
        Dim cmdKABGOZ As New OdbcCommand
        ' KABGOZ is the last table prepared. If it fails, the tooltip, colour, button and RTF
        ' steps below are skipped.
        cmdKABGOZ.Parameters.Clear()
        Try
            With cmdKABGOZ
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABGOZ.SelectCommand = cmdKABGOZ
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try
        Try
            With daKABGOZ
                cbKABGOZ = New OdbcCommandBuilder(daKABGOZ)
                .InsertCommand = cbKABGOZ.GetInsertCommand(True)
                .UpdateCommand = cbKABGOZ.GetUpdateCommand(True)
                .DeleteCommand = cbKABGOZ.GetDeleteCommand(True)
            End With
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim et As Exception = ex
            Dim mitinfo As Boolean = False
            Dim MsNr As String = ""
            Dim ErrorBox As New GL.Fehlermeldung(st, et, mitinfo, MsNr)
            Exit Sub
        Finally
        End Try

        ' Tooltips end up enabled only when TOOLTIP_EIN and the tsm_TT check are both True. If
        ' TOOLTIP_EIN is False, the menu item is also unchecked. If TOOLTIP_EIN is True but the
        ' item is unchecked, tooltips are still disabled.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
        End If

		' In each colour pair below, the _V value goes to ForeColor and the _H value to BackColor.
		Z_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        Z_PROJEKT.Appearance.BackColor = FARBE_PRO_H

		ANZ_Q.ForeColor = FARBE_HIL_V
        ANZ_Q.BackColor = FARBE_HIL_H

		Q_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        Q_PROJEKT.Appearance.BackColor = FARBE_PRO_H

		SCHRITTWEITE.ForeColor = FARBE_HIL_V
        SCHRITTWEITE.BackColor = FARBE_HIL_H

		F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

		F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

		' This is reached only when no reporting block has exited early. Only here is StartMerker
		' set back to False.
		StartMerker = False

		' tsb_KOAB_PR stays visible for one fixed user name, or when the firm description contains
		' one of four name fragments. String.IndexOf is case-sensitive here, so a firm name in
		' different casing hides the button. Every other combination hides it.
		If AppVar.BENUTZER = "xy" Then
		Else
			If AppVar.BEZ_FIRMA.IndexOf("Prilatia") >= 0 Then
			ElseIf AppVar.BEZ_FIRMA.IndexOf("Brandtal") >= 0 Then
			ElseIf AppVar.BEZ_FIRMA.IndexOf("Renmetix") >= 0 Then
			ElseIf AppVar.BEZ_FIRMA.IndexOf("Musterbau") >= 0 Then
			Else
				tsb_KOAB_PR.Visible = False
			End If
		End If

		' The lookup runs only while RTF_AKTIV is not already True. This branch can switch the
		' flag on but never back off.
		If RTF_AKTIV = True Then
		Else
			Dim cmdKAVOR As New OdbcCommand
			Dim Zuordnung As String
			Dim ArtKz As String

			Try
				With cmdKAVOR
					.Parameters.Clear()
					.Connection = cnnPGMKAIBS
					.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

					.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
					.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

					.CommandType = CommandType.Text
				End With
				daKAVOR.SelectCommand = cmdKAVOR

				' Fill adds to rows already in the table, so the table is cleared first. Otherwise
				' rows from an earlier fill would remain and could be read as row 0.
				dtKAVOR.Clear()
				daKAVOR.Fill(dtKAVOR)
				Zuordnung = ""
				If dtKAVOR.Rows.Count > 0 Then
					' Only the first matching row counts, even if several KAVOR rows exist for the
					' GLOBAL and ALLE pair. A DBNull in DRVOR makes CStr throw. The empty Catch
					' absorbs that and leaves RTF_AKTIV unchanged.
					Zuordnung = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
					' The value that GetItemID returns for the RTF key is trimmed and must equal T
					' exactly. A lowercase t or any other value leaves RTF mode off.
					ArtKz = iBSStr(GetItemID(Zuordnung, "RTF")).Trim
					If ArtKz = "T" Then
						RTF_AKTIV = True
					End If
				End If

			Catch ex As Exception
			Finally
				' Disposing the command in Finally releases it whether or not the lookup threw.
				If cmdKAVOR IsNot Nothing Then cmdKAVOR.Dispose()
			End Try
		End If

	End Sub

	''' <summary>
	''' Sets the font on the form's direct child controls only. Nested controls change only where
	''' they inherit their parent's font. Order of precedence: SCHRIST = Bold wins, then the
	''' tsm_SCHRIST check, then SCHRIST = Regular. For example, SCHRIST Regular with the item
	''' checked gives bold. Any other SCHRIST value with the item unchecked leaves the fonts as they
	''' are.
	''' </summary>
	Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            ' A separate 8-point Microsoft Sans Serif Font object is created for each control.
            For Each ct As Control In Me.Controls
                ct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
        Else
            If tsm_SCHRIST.Checked = True Then
                For Each ct As Control In Me.Controls
                    ct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                Next
            Else
                If SCHRIST = "Regular" Then
                    For Each ct As Control In Me.Controls
                        ct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    Next

                End If
            End If

        End If


	End Sub

	''' <summary>
	''' The menu check decides the colouring of the ZIANZ grid. Checked overrides each cell's own
	''' appearance. Unchecked does not reset cells one by one but calls L_ANZ_ZOZ again, the same
	''' call L_START uses for the first display.
	''' </summary>
	Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click

        If tsm_SW.Checked Then
            ' Every cell of every row in ZIANZ.Rows gets its own appearance, so the colours set
            ' here stay until something reassigns them.
            For Each row As UltraGridRow In ZIANZ.Rows
                For Each cell As UltraGridCell In row.Cells
                    cell.Appearance.ForeColor = Color.Black
                    cell.Appearance.BackColor = Color.White
                Next
            Next

        Else
            Call L_ANZ_ZOZ()

            ' The options drop-down is reopened only in the unchecked branch, after L_ANZ_ZOZ.
            ' When the item is checked, the menu is left as the click leaves it.
            Me.tsm_OPTIONEN.ShowDropDown()
        End If

	End Sub

#End Region


End Class
