' Windows form that keeps per-user window settings in the KAVOR table and loads its data once the
' user accepts an archiving warning. Each setting is stored under a key, read with GetItemID and
' written with PutItemID, in the single text column DRVOR of the row matching this form's name and
' the current user. L_HOLE_VG reads those settings and creates a default row when none exists.
' L_SETZE_VG writes them back and needs that row to be present, so L_HOLE_VG must have run first.
' The shared StartMerker flag makes tsm_NORM_Click do nothing until the form has painted or been
' shown. Closing the form saves the settings, then closes both ODBC connections.
Imports VB = Microsoft.VisualBasic
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports System.IO.File
Imports System.IO.Directory
Imports System.Data.Odbc
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinEditors

Partial Friend Class KABDD113
	Inherits iBSForm

    Dim Me_Text As String = "Neustrukturierung Positionen [08.03.2021]"
    Dim AppVar As AppVariable = New AppVariable 'Felder gefüllt aus Tabellen KASBEN und KASFIR  
    Dim AppFarbe As AppFarben = New AppFarben
	Public cnnPGMDBIBS As OdbcConnection = New OdbcConnection
	Public cnnPGMKAIBS As OdbcConnection = New OdbcConnection

	''' <summary>
	''' Adapter and table for KAVOR; L_HOLE_VG and L_SETZE_VG each rebuild its select command and
	''' command builder on every call.
	''' </summary>
	Dim daKAVOR As OdbcDataAdapter = New OdbcDataAdapter
	Dim dtKAVOR As DataTable = New DataTable

	Dim daKASFIT As OdbcDataAdapter = New OdbcDataAdapter
	Dim dtKASFIT As DataTable = New DataTable

	Dim daKABPRO As OdbcDataAdapter = New OdbcDataAdapter
	Dim dtKABPRO As DataTable = New DataTable

	Public daKABPOS As OdbcDataAdapter = New OdbcDataAdapter
	Public dtKABPOS As DataTable = New DataTable

	Dim daOKABPOS As OdbcDataAdapter = New OdbcDataAdapter
	Dim dtOKABPOS As DataTable = New DataTable

	Dim daKABPON As OdbcDataAdapter = New OdbcDataAdapter
	Dim dtKABPON As DataTable = New DataTable

	Dim daKABPOT As OdbcDataAdapter = New OdbcDataAdapter
	Dim dtKABPOT As DataTable = New DataTable

	Dim daKABPOV As OdbcDataAdapter = New OdbcDataAdapter
	Dim dtKABPOV As DataTable = New DataTable

	Dim daKABTL As OdbcDataAdapter = New OdbcDataAdapter
	Dim dtKABTL As DataTable = New DataTable

	Dim daKABEKT As OdbcDataAdapter = New OdbcDataAdapter
	Dim dtKABEKT As DataTable = New DataTable

	Dim daKABMEK As OdbcDataAdapter = New OdbcDataAdapter
	Dim dtKABMEK As DataTable = New DataTable

	Dim daKABMED As OdbcDataAdapter = New OdbcDataAdapter
	Dim dtKABMED As DataTable = New DataTable

	Dim daKABME4 As OdbcDataAdapter = New OdbcDataAdapter
	Dim dtKABME4 As DataTable = New DataTable

	Dim daKABKTM As OdbcDataAdapter = New OdbcDataAdapter
	Dim dtKABKTM As DataTable = New DataTable

	Dim daKABGOZ As OdbcDataAdapter = New OdbcDataAdapter
	Dim dtKABGOZ As DataTable = New DataTable

    Dim dtST1 As DataTable = New DataTable
    Dim drST1 As DataRow = dtST1.NewRow

    Dim dtPOS As DataTable = New DataTable
    Dim drPOS As DataRow = dtPOS.NewRow

    Dim dtPROTO As DataTable = New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow

    Dim AnzFeh As Integer = 0

    Dim AKPR As String = ""

    Dim MEMA As String = ""


	Dim letztesFeld As Boolean = False

	' Form Shown 
	Dim StartMerker As Boolean = True

	''' <summary>
	''' Saved window position; an X_POS of 0 means the form is centred instead of placed.
	''' </summary>
	Dim X_POS As Integer = 100
	Dim Y_POS As Integer = 100

	Public Sub New()
		InitializeComponent()
	End Sub

	Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
		'Funktionstaste vorhanden
		If keyData = Keys.Control Then
			Return MyBase.ProcessDialogKey(keyData) 'is orig von der Aktion
		End If

		' Escape is handled like F7, whose click handler closes the form.
		If keyData = Keys.F7 Or keyData = Keys.Escape Then
			F7.Focus()
			F7.PerformClick()
			Return True
		End If
		If keyData = Keys.F8 Then
			F8.Focus()
			F8.PerformClick()
			Return True
		End If
		If keyData = Keys.F11 Then
			F11.Focus()
			F11.PerformClick()
			Return True
		End If

		If keyData = Keys.End Then
		End If
		Return MyBase.ProcessDialogKey(keyData)
	End Function

	Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
		'Funktionsstast
		If keyData = Keys.Enter Then
			' Enter becomes a Tab only when the message's LParam equals this exact value; any
			' other Enter goes on to the base handler unchanged.
			If CInt(msg.LParam) = 20080415 Then
				SendKeys.Send("{TAB}")
				Return True
			End If
		End If
		Return MyBase.ProcessCmdKey(msg, keyData)
	End Function

	Private Function InitPGM() As Boolean
		Return True
	End Function

	Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
		' DBNull converts to "", so a NULL column clears the combo to Nothing instead of failing
		' in CInt.
		If ue_dr(ue_FeldName).ToString <> "" Then
			ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
		Else
            ue_UCBO.Value = Nothing
        End If
	End Sub
	Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
		' Unlike the Integer and Long versions, an empty or zero column sets the editor to 0, not
		' Nothing.
		If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
			ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
		Else
            ue_UNE.Value = 0
		End If
	End Sub
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
		' Only Nothing counts as empty here, so a combo value of 0 is written as 0 and not
		' replaced.
		If ue_UCBO.Value IsNot Nothing Then
			ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
		Else
			If ue_DBNull = True Then
				ue_dr(ue_FeldName) = DBNull.Value
			Else
				ue_dr(ue_FeldName) = ue_Wert
			End If
		End If
	End Sub
	Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
		' Nothing, an empty string and zero are all treated as empty; e.g. an editor at 0 with
		' ue_DBNull False and ue_Wert 5 writes 5 to the column.
		If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' Zero is tested as a Double before the Integer conversion, so 0.0 counts as empty as
        ' well.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub


	Private Sub KABDD113_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'START
		L_START()
		iBSTranslate.iBSTranslateControl(Me)
	End Sub


	Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        ' "AUS" hides the progress bar and brings F7 back; any other ART resets the bar to 0 and
        ' shows it.
        If ART = "AUS" Then
            UPB.Hide()
            F7.Show()
            Exit Sub
        End If
        UPB.Value = 0
		UPB.Width = 150
		UPB.Show()

		' Large counts are scaled down to a smaller maximum: 40 stays 40, 75 gives 75/10-1 = 6.5,
		' which rounds away from zero to 7, 250 gives 250/50-1 = 4, and 6000 gives 6000/1000-1 =
		' 5.
		If V_MAX < 50 Then
		Else
			If V_MAX < 100 Then
				V_MAX = Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero)
			Else
				If V_MAX < 500 Then
					V_MAX = Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero)
				Else
					If V_MAX < 1000 Then
						V_MAX = Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero)
					Else
						If V_MAX < 2000 Then
							V_MAX = Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero)
						Else
							If V_MAX < 3000 Then
								V_MAX = Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero)
							Else
								If V_MAX < 4000 Then
									V_MAX = Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero)
								Else
									If V_MAX < 5000 Then
										V_MAX = Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero)
									Else
										V_MAX = Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero)
									End If
								End If
							End If
						End If
					End If
				End If
			End If
		End If

		UPB.Maximum = V_MAX

		' F7 stays hidden while the bar is visible, until the method is called again with "AUS".
		F7.Hide()

		' With UPB_WiN True the themed fill is kept; otherwise the theme is made transparent and
		' the colours come from UPB_FARBE_V and UPB_FARBE_H.
		If UPB_WiN = True Then

			UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
		Else

			UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
			UPB.FillAppearance.ForeColor = UPB_FARBE_V
			UPB.FillAppearance.BackColor = UPB_FARBE_H
		End If
		UPB.Step = 1

	End Sub


	Private Sub L_HOLE_VG()

        ' Both layout-aware controls get the same firm, program, user and connection, and use the
        ' layout named STANDARD.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        S1ANZ.iBSFirma = AppVar.FIRMA
        S1ANZ.iBSProgramm = Me.Name
        S1ANZ.iBSBenutzer = AppVar.BENUTZER
        S1ANZ.iBSLayoutName = "STANDARD"
        S1ANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        S1ANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim KAVORCmd As OdbcCommand = New OdbcCommand
		KAVORCmd.Parameters.Clear()

        Try
            KAVORCmd.Connection = cnnPGMKAIBS
            KAVORCmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            KAVORCmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            KAVORCmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            KAVORCmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = KAVORCmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim KAVORBuilder As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = KAVORBuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = KAVORBuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = KAVORBuilder.GetDeleteCommand(True)

            Dim VOR As String = ""
            ' This second Fill returns the number of rows fetched; zero means this user has no
            ' settings yet, so a default row is written at once, which lets L_SETZE_VG find a row
            ' later.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim drKAVOR As DataRow
                drKAVOR = dtKAVOR.NewRow
                PutItemID(VOR, "tsm_TT", "T")
                PutItemID(VOR, "SCHRITTWEITE", "1")
                PutItemID(VOR, "X_POS", "0")
                PutItemID(VOR, "Y_POS", "0")
                PutItemID(VOR, "ME_X", "1000")
                PutItemID(VOR, "ME_Y", "700")
                PutItemID(VOR, "SPLITTER_VER", "490")
                PutItemID(VOR, "MERKER_MAX", "F")
                drKAVOR("DRVOR") = VOR
                drKAVOR("PROGRAMM") = Name
                drKAVOR("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drKAVOR)
                daKAVOR.Update(dtKAVOR)

			Else
				VOR = dtKAVOR.Rows(0).Item("DRVOR")
			End If

            'merker_max
            If iBSStr(GetItemID(VOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim MeX As Integer = 1000
                Dim MeY As Integer = 700
                Try
                    MeX = iBSInt(GetItemID(VOR, "ME_X"))
                    MeY = iBSInt(GetItemID(VOR, "ME_Y"))
                    ' Sizes under 200 or unreadable values fall back to 1000 x 700.
                    If MeX < 200 Then
                        MeX = 1000
                    End If
                    If MeY < 200 Then
                        MeY = 700
                    End If
                Catch ex As Exception
                    MeX = 1000
                    MeY = 700
                End Try


                X_POS = iBSInt(GetItemID(VOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(VOR, "Y_POS"))

                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, MeX, MeY)
                End If
			End If

			'Korrektur Nr. 54 Übernahme der KAREP-Position 
			Dim AlleScreens() As System.Windows.Forms.Screen = System.Windows.Forms.Screen.AllScreens()
			Dim ScreenOK As Boolean = True


			Dim Bildschirm As String = ""
			Dim Breite As Integer
            Dim Hoehe As Integer

            ' The position is checked against each screen separately, and the first screen smaller
            ' than it marks the position invalid; e.g. an X_POS of 2500 with any 1920-wide screen
            ' fails.
            For Each screen As System.Windows.Forms.Screen In AlleScreens
                Bildschirm += screen.DeviceName
                Breite = screen.Bounds.Width
                Hoehe = screen.Bounds.Height

                If X_POS > Breite Then
                    ScreenOK = False
                    Exit For
                End If

                If Y_POS > Hoehe Then
                    ScreenOK = False
                    Exit For
                End If
			Next

			If ScreenOK = False Then
				' StartMerker is cleared only for this click so that tsm_NORM_Click does not exit
				' early; the reset also saves the new bounds through L_SETZE_VG.
				StartMerker = False
				tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' A missing key or any value other than "T" leaves tsm_SCHRIST unchecked, and
            ' L_SCHRIST runs only for "T".
            If iBSStr(GetItemID(VOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(VOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False

                End If
            End If

			' Unlike tsm_SCHRIST, a missing tsm_TT key defaults to checked.
			If iBSStr(GetItemID(VOR, "tsm_TT")) = "" Then
				tsm_TT.Checked = True
			Else
				If iBSStr(GetItemID(VOR, "tsm_TT")) = "T" Then
					tsm_TT.Checked = True
				Else
					tsm_TT.Checked = False
				End If
			End If

			SCHRITTWEITE.Value = iBSInt(GetItemID(VOR, "SCHRITTWEITE"))
			' A step width below 1, including a missing key that reads as 0, is raised to 1.
			If SCHRITTWEITE.Value < 1 Then SCHRITTWEITE.Value = 1

			Dim SplitterAbstand As Integer = 0
			Try
				SplitterAbstand = iBSInt(GetItemID(VOR, "SPLITTER_VER"))
				' A stored 0 becomes 500; if the distance is rejected or unreadable, the catch
				' uses 490 instead.
				If SplitterAbstand = 0 Then
					SplitterAbstand = 500
				End If
				SPLITTER_VER.SplitterDistance = SplitterAbstand
			Catch ex As Exception
				SPLITTER_VER.SplitterDistance = 490
			End Try


			SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle

        Catch ex As Exception
			' Any failure above stops the remaining settings from being applied and shows no
			' message.
			Exit Sub
		Finally
            If KAVORCmd IsNot Nothing Then
                KAVORCmd.Dispose()
            End If
        End Try

	End Sub
	Private Sub L_SETZE_VG()

		Dim KAVORCmd As OdbcCommand = New OdbcCommand
		KAVORCmd.Parameters.Clear()
		Try
			KAVORCmd.Connection = cnnPGMKAIBS
			KAVORCmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
			KAVORCmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
			KAVORCmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
			KAVORCmd.CommandType = CommandType.Text

			daKAVOR.SelectCommand = KAVORCmd
			dtKAVOR.Clear()
			daKAVOR.Fill(dtKAVOR)

			Dim KAVORBuilder As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
			daKAVOR.InsertCommand = KAVORBuilder.GetInsertCommand(True)
			daKAVOR.UpdateCommand = KAVORBuilder.GetUpdateCommand(True)
			daKAVOR.DeleteCommand = KAVORBuilder.GetDeleteCommand(True)

			Dim VOR As String = ""
			' Rows(0) assumes L_HOLE_VG already created the row; with no row this throws and the
			' catch shows the error prompt.
			VOR = dtKAVOR.Rows(0).Item("DRVOR")
			Dim drKAVOR As DataRow
			drKAVOR = dtKAVOR.Rows(0)

			' Position and size are saved only in Normal state; when minimized, the previously
			' stored values and maximized flag are kept.
			If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
				PutItemID(VOR, "MERKER_MAX", "T")
			ElseIf Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
				PutItemID(VOR, "MERKER_MAX", "F")
				PutItemID(VOR, "X_POS", Me.Location.X)
				PutItemID(VOR, "Y_POS", Me.Location.Y)
				PutItemID(VOR, "ME_X", Me.Width)
				PutItemID(VOR, "ME_Y", Me.Height)
			End If

			If tsm_SCHRIST.Checked Then
				PutItemID(VOR, "tsm_SCHRIST", "T")
			Else
				PutItemID(VOR, "tsm_SCHRIST", "F")
			End If
			If tsm_TT.Checked Then
				PutItemID(VOR, "tsm_TT", "T")
			Else
				PutItemID(VOR, "tsm_TT", "F")
			End If
			PutItemID(VOR, "SCHRITTWEITE", SCHRITTWEITE.Value)

			Dim SplitterAbstand As Integer = 0
			SplitterAbstand = SPLITTER_VER.SplitterDistance
			PutItemID(VOR, "SPLITTER_VER", SplitterAbstand)

			' PROGRAMM and BENUTZER are written again along with the settings, so the update keeps
			' the row's key columns identical to the select parameters.
			drKAVOR("DRVOR") = VOR
			drKAVOR("PROGRAMM") = Name
			drKAVOR("BENUTZER") = AppVar.BENUTZER
			daKAVOR.Update(dtKAVOR)

		Catch ex As Exception
			ASKText = ""
			PutItemID(ASKText, "T0", "Fehler beim Schreiben der KABDD113")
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
		Finally
			If KAVORCmd IsNot Nothing Then
				KAVORCmd.Dispose()
			End If
		End Try


	End Sub

    Private Sub KABDD113_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The F7 colour flash is the same one F7_Click shows, so closing by any route gives the
        ' same visual feedback before settings are saved.
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        ' Settings are saved on every close, including a close chosen from the startup prompt.
        L_SETZE_VG()
        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub

	Private Sub KABDD113_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
	End Sub

	Private Sub KABDD113_Layout(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
	End Sub


	Private Sub ME_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		' Clearing the flag here allows tsm_NORM clicks from the menu or toolbar to take effect
		' from now on.
		StartMerker = False

        L_TABINI()

        ASKText = ""
        PutItemID(ASKText, "T0", "Hinweis: Aus Sicherheitsgründen sollte das Projekt vor einer evtl. Neunummerierung archiviert werden!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Programmende")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
		ASK()
		' A DollarStatus above 1 after the prompt closes the form before any data is loaded.
		If DollarStatus > 1 Then
			Me.Close()
			Exit Sub
		End If

		' G_OZST1 decides which loader runs: zero calls L_HOLE_OZ with all arguments empty,
		' anything else calls L_HOLE_S1.
		If G_OZST1 = 0 Then
			L_HOLE_OZ("", "", "", "", "")
		Else
			L_HOLE_S1()
		End If
	End Sub

	Private Sub KABDD113_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		' Only the first paint while StartMerker is still True clears it; later paints return
		' immediately.
		If StartMerker = False Then
			Return
		End If

		StartMerker = False

	End Sub

	Private Sub cnm218_Rechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
		System.Diagnostics.Process.Start("calc.exe")
	End Sub

	Private Sub cnm218_Editor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click
		System.Diagnostics.Process.Start("notepad.exe")
	End Sub

	Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
		Me.Close()
	End Sub

	Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
		RECHNER()
	End Sub

	Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
		HardCopy(Me)
	End Sub

	Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
		tsm_NORM.PerformClick()
	End Sub

	Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
		'28.09.2012
		If StartMerker = True Then
			Exit Sub
		End If

		' Resets to position 0,0 and 1000 x 700; because X_POS is now 0, the next start centres
		' the form.
		X_POS = 0
		Y_POS = 0


		Width = 1000
		Height = 700

		' Width / 2 is 500 here and is converted implicitly to the Integer distance.
		Me.SPLITTER_VER.SplitterDistance = Width / 2

		WindowState = FormWindowState.Normal
		SetDesktopBounds(X_POS, Y_POS, Width, Height)

		' The reset bounds are written to KAVOR straight away rather than waiting for the form to
		' close.
		L_SETZE_VG()

	End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        ' Close raises FormClosed, which saves the settings and closes the connections.
        Me.Close()
    End Sub
End Class
