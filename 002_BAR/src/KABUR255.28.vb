' Handles a form's print-template chores: it lists the KABUR220*.LST templates in the
' print-template folder in the DD_DV dropdown, reads and writes each template's comment, and opens
' a template in the List & Label designer. It also keeps three output choices (PDF, print,
' preview) mutually exclusive, and does the same for three quantity-source menu items. Each
' quantity-source choice reloads data through L_NR, L_LESE_KA and L_ANZ, in that order, over the
' full key range from "" to "ZZZZZZZZZZ". Message boxes are built by filling ASKText item by item,
' setting DollarStatus to 0 and calling ASK.
Imports System.IO
Imports combit.Reporting
Imports GL

Partial Public Class KABUR255
	Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' Opens the designer on the given template file as a list project, with the LLDRUCK data and
	''' "KOPF" as the data member. Because AutoShowSelectFile is False, no file-selection dialog
	''' comes up first.
	''' </summary>
	Private Sub L_LLDESIGNER(ue_WOHER As String, _vorlage As String)
		Dim ll As ListLabel = Nothing
		Try
			' A failed construction or licensing step is reported and the method leaves at once.
			' Finally still runs on that exit, and ll can then be Nothing, so the Dispose call
			' below checks for it.
			Try
				ll = New combit.Reporting.ListLabel()
				ll.LicensingInfo = GLDLLVar.LL_LicensingInfo
			Catch ex As Exception
				Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
				Exit Sub
			End Try
			ll.CompressStorage = True

			'Datentabelle übergeben
			ll.DataSource = LLDRUCK
			'Tabelle auswählen
			ll.DataMember = "KOPF"
			ll.AutoMasterMode = LlAutoMasterMode.AsFields
			ll.AutoDialogTitle = "Vorlagen-Name: KAL250..."
			ll.AutoProjectType = LlProject.List
			ll.AutoProjectFile = _vorlage
			ll.AutoShowSelectFile = False
			ll.Design()

		Catch ex As Exception
			' Any later error, including one from Design, is shown as a one-button message that
			' carries the exception text.
			ASKText = ""
			PutItemID(ASKText, "T0", $"Fehler beim Designer. [{ex.Message}]")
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
		Finally
			If Not ll Is Nothing Then ll.Dispose()
		End Try
	End Sub
	''' <summary>
	''' Fills dtAnzeige with one row per matching template and binds it to DD_DV, which shows KOMM
	''' and uses KEY_ (the file name without its extension) as its value. It then loads the selected
	''' template's comment into DRUVOR_KOM.
	''' </summary>
	Private Sub L_HOLE_DV()
		Dim Start As String = ""
		dtAnzeige = New DataTable
		dtAnzeige.Columns.Add("KEY_", GetType(System.String))
		dtAnzeige.Columns.Add("TEXT", GetType(System.String))
		dtAnzeige.Columns.Add("PFAD", GetType(System.String))
		dtAnzeige.Columns.Add("VERZ", GetType(System.String))
		dtAnzeige.Columns.Add("KOMM", GetType(System.String))
		Dim datfile As String = ""
		Dim _Kom As String = ""
		Dim Kommentar As String = ""
		Dim counter As Integer = 0
		Dim kom As New LLKommentar
		If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) Then
			' Only the top folder is searched. The pattern matches KABUR220.LST as well as names
			' such as KABUR220A.LST.
			For Each datfile In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN, FileIO.SearchOption.SearchTopLevelOnly, "KABUR220*.LST")
				drAnzeige = dtAnzeige.NewRow
				drAnzeige("KEY_") = iBSStr(Path.GetFileNameWithoutExtension(datfile)).Trim
				drAnzeige("TEXT") = "Drucken der Urkalkulation"
				drAnzeige("PFAD") = iBSStr(datfile).Trim
				drAnzeige("VERZ") = Path.GetDirectoryName(datfile)
				' KOMM is the bare file name when the comment is blank, and otherwise the name,
				' "-->" and the comment. For example, KABUR220 with comment "Kurz" gives
				' "KABUR220-->Kurz".
				If iBSStr(Kommentar).Trim = "" Then
					drAnzeige("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(datfile)).Trim
				Else
					drAnzeige("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(datfile)).Trim & "-->" & iBSStr(Kommentar).Trim
				End If
				dtAnzeige.Rows.Add(drAnzeige)
				counter += 1
				' Start keeps the KOMM of the first file found. It serves as the default selection
				' when the dropdown has no value yet.
				If Start = "" Then Start = drAnzeige("KOMM")
				iBS_SetStatusText("Lesen der Druckvorlagen...(" & iBSStr(datfile).Trim & ")") : Me.Refresh()
			Next
		End If
		' With no template found, the dropdown is left unbound and the user is told which file
		' name is expected.
		If counter = 0 Then
			ASKText = ""
			PutItemID(ASKText, "T0", $"Für das Programm existiert 'noch' keine Druckvorlage!")
			PutItemID(ASKText, "T1", "")
			PutItemID(ASKText, "T2", $"Benötigte Druckvorlage: 'KABUR220.LST'")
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
		Else
			DD_DV.Appearance.ForeColor = FARBE_ANZ_V
			DD_DV.Appearance.BackColor = FARBE_ANZ_H
			DD_DV.DataSource = dtAnzeige
			DD_DV.ValueMember = "KEY_"
			DD_DV.DisplayMember = "KOMM"
			If DD_DV.Value = "" Then DD_DV.Value = Start
			Try
				' Splitting at "-->" and taking the first part gives the file name back, so
				' "KABUR220-->Kurz" reads DRUCKVORLAGEN\KABUR220.LST. Errors while reading the
				' comment are ignored and leave the box as it was.
				Dim _tmp() As String = DD_DV.Value.split(New String() {"-->"}, StringSplitOptions.None)
				Call kom.LeseKommentar(DRUCKVORLAGEN & "\" & _tmp(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
			Catch ex As Exception
			End Try
		End If
	End Sub
	''' <summary>
	''' While StartMerker is True, value changes are ignored. Otherwise the comment box is cleared
	''' and refilled from the newly selected template, and the dropdown list is toggled.
	''' </summary>
	Private Sub DD_DV_ValueChanged(sender As Object, e As EventArgs) Handles DD_DV.ValueChanged
		If StartMerker = True Then Exit Sub
		DRUVOR_KOM.Text = ""
		Dim kom As New LLKommentar
		Try
			Dim _tmp() As String = DD_DV.Value.split(New String() {"-->"}, StringSplitOptions.None)
			Call kom.LeseKommentar(DRUCKVORLAGEN & "\" & _tmp(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
		Catch ex As Exception
		End Try
		DD_DV.ToggleDropdown()
	End Sub
	Private Sub DD_DV_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
		Try
			' Shows only the KOMM column, without headers, 500 wide and first in order. The Case
			' Else branch hides any other column the data source might add.
			Dim TBand As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
			DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
			DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
			TBand.ColHeadersVisible = False
			Dim c As Infragistics.Win.UltraWinGrid.UltraGridColumn
			Dim colEnumerate As Infragistics.Win.UltraWinGrid.ColumnEnumerator = TBand.Columns.GetEnumerator()
			While colEnumerate.MoveNext()
				c = colEnumerate.Current
				c.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
				c.Header.Appearance.BackColor = HeaderFarbe
				c.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
				Select Case c.Key.ToLower
					Case "key_", "text", "pfad", "verz"
						c.Hidden = True
					Case "komm"
						c.Header.Caption = "Kommentar"
						c.Width = 500
						c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
						c.CellAppearance.ForeColor = FARBE_ANZ_V
						c.CellAppearance.BackColor = FARBE_ANZ_H
					Case Else
						c.Hidden = True
				End Select
			End While
			' PosCounter goes from -1 to 0, so KOMM gets visible position 0.
			Dim PosCounter As Integer = -1
			PosCounter += 1
			e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = PosCounter
		Catch ex As Exception
			Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
		End Try
	End Sub
	''' <summary>
	''' If this click has just cleared the box, it is set back and nothing else happens, so one of
	''' PDF, print and preview always stays selected. CB_BA is enabled only for PDF and only when
	''' BAUAKTE is not empty.
	''' </summary>
	Private Sub CB_PDF_Click(sender As Object, e As EventArgs) Handles CB_PDF.Click
		If CB_PDF.Checked = False Then
			CB_PDF.Checked = True
			Exit Sub
		End If
		CB_DRD.Checked = False
		CB_VOR.Checked = False
		If BAUAKTE = "" Then Exit Sub
		If CB_PDF.Checked = True Then
			CB_BA.Enabled = True
		Else
			CB_BA.Enabled = False
		End If
	End Sub

	Private Sub CB_VOR_Click(sender As Object, e As EventArgs) Handles CB_VOR.Click
		If CB_VOR.Checked = False Then
			CB_VOR.Checked = True
			Exit Sub
		End If
		CB_PDF.Checked = False
		CB_DRD.Checked = False
		' With an empty BAUAKTE, CB_BA keeps its current state here, whereas the print choice
		' below always disables it.
		If BAUAKTE = "" Then Exit Sub
		CB_BA.Enabled = False
	End Sub

	Private Sub CB_DRD_Click(sender As Object, e As EventArgs) Handles CB_DRD.Click
		If CB_DRD.Checked = False Then
			CB_DRD.Checked = True
			Exit Sub
		End If
		CB_PDF.Checked = False
		CB_VOR.Checked = False
		CB_BA.Enabled = False
	End Sub
	''' <summary>
	''' Slides F7 in 2-pixel steps with a 10 ms pause per step. For "R", F8 is hidden and F7 moves
	''' right until it reaches F8's X: from 100 to 200 takes 50 steps, about half a second. Any
	''' other value shows F8 and moves F7 left until its X plus 120 is no greater than F8's X: from
	''' 200 with F8 at 200 it stops at 80.
	''' </summary>
	Private Sub L_F7_MOVE(_RL As String)
		Dim F7x As Integer = F7.Location.X
		Dim F7y As Integer = F7.Location.Y
		Dim F8x As Integer = F8.Location.X
		Dim F8y As Integer = F8.Location.Y
		If _RL = "R" Then
			Me.F8.Visible = False
			While F7x < F8x
				F7x += 2
				Threading.Thread.Sleep(10)
				F7.Location = New System.Drawing.Point(F7x, F7y)
			End While
		Else
			Me.F8.Visible = True
			While F7x + 120 > F8x
				F7x -= 2
				Threading.Thread.Sleep(10)
				F7.Location = New System.Drawing.Point(F7x, F7y)
			End While
		End If
	End Sub
	Private Sub CB_EFB1A_GotFocus(sender As Object, e As EventArgs) Handles CB_EFB1A.GotFocus
		Me.CB_EFB1A.BackColor = FARBE_AKT_H
		Me.Refresh()
	End Sub

	Private Sub CB_EFB1A_LostFocus(sender As Object, e As EventArgs) Handles CB_EFB1A.LostFocus
		Me.CB_EFB1A.BackColor = Color.FromArgb(255, 240, 240, 240)
		Me.Refresh()
	End Sub

	''' <summary>
	''' The highlight is painted before the half-second pause, so it stays visible while the data is
	''' reloaded and tsb_ZUF's click is triggered. The plain ARGB 255,240,240,240 background is
	''' restored afterwards.
	''' </summary>
	Private Sub CB_EFB1A_Click(sender As Object, e As EventArgs) Handles CB_EFB1A.Click
		Me.CB_EFB1A.BackColor = FARBE_AKT_H
		Me.Refresh()
		Threading.Thread.Sleep(500)
		Call L_LESE_KA()
		Me.tsb_ZUF.PerformClick()
		Me.CB_EFB1A.BackColor = Color.FromArgb(255, 240, 240, 240)
		Me.Refresh()
	End Sub

	''' <summary>
	''' The grid's data source is cleared before P_TRE is flipped and L_OZ_TREE rebuilds the view
	''' from the new setting.
	''' </summary>
	Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
		Me.OZANZ.DataSource = Nothing
		If P_TRE = True Then
			P_TRE = False
		Else
			P_TRE = True
		End If
		Call L_OZ_TREE()
		Me.OZANZ.Focus()
	End Sub

	''' <summary>
	''' The options dropdown is reopened after L_SCHRIST, so the menu stays open for further
	''' choices.
	''' </summary>
	Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
		If StartMerker = True Then Exit Sub
		Call L_SCHRIST()
		Me.tsm_OPTIONEN.ShowDropDown()
	End Sub

	Private Sub tsm_KFAKTOR_Click(sender As Object, e As EventArgs) Handles tsm_KFAKTOR.Click
		Dim _VON As String = ""
		Dim _BIS As String = "ZZZZZZZZZZ"
		Call L_ANZ(_VON, _BIS)
	End Sub

	Private Sub tsm_ZEP_Click(sender As Object, e As EventArgs) Handles tsm_ZEP.Click
		Dim _VON As String = ""
		Dim _BIS As String = "ZZZZZZZZZZ"
		Call L_ANZ(_VON, _BIS)
		Me.tsm_OPTIONEN.ShowDropDown()
	End Sub

	Private Sub CB_EFB1A_Enter(sender As Object, e As EventArgs)
		iBS_SetStatusText("Aktiviert: Die Projektsummen werden mit dem EFB 1a Endsummenblatt abgeglichen!")
		Me.CB_EFB1A.BackColor = FARBE_AKT_H
	End Sub

	Private Sub CB_EFB1A_KeyDown(sender As Object, e As KeyEventArgs)
		' Up (38), Down (40) and Enter (13) move focus back to the box itself. The other listed
		' keys do nothing.
		Select Case e.KeyValue
			Case 38
				Me.CB_EFB1A.Focus()
			Case 40
				Me.CB_EFB1A.Focus()
			Case 39
			Case 37
			Case 34
			Case 36
			Case 35
			Case 13
				Me.CB_EFB1A.Focus()
			Case 127
		End Select
	End Sub

	Private Sub CB_EFB1A_Leave(sender As Object, e As EventArgs)
		iBS_SetStatusText("")
		Me.CB_EFB1A.BackColor = Color.FromArgb(255, 240, 240, 240)
	End Sub

	''' <summary>
	''' Hides the dropdown and stretches the comment box to its left edge and combined width, so the
	''' comment has the whole row. DRUVOR_KOM_Leave undoes this with fixed values.
	''' </summary>
	Private Sub DRUVOR_KOM_Enter(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Enter
		Me.DD_DV.Hide()
		Me.DRUVOR_KOM.Location = New System.Drawing.Point(Me.DD_DV.Location.X, Me.DRUVOR_KOM.Location.Y)
		Me.DRUVOR_KOM.Width = Me.DD_DV.Width + Me.DRUVOR_KOM.Width
		Me.LB_Druckvorlagen.Text = "Kommentar zu der aktuellen Druckvorlage"
		Me.DRUVOR_KOM.Appearance.ForeColor = FARBE_AKT_V
		Me.DRUVOR_KOM.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")
		Me.Refresh()
	End Sub

	''' <summary>
	''' Up, Down and Enter move focus to F8, which ends editing and fires Leave.
	''' </summary>
	Private Sub DRUVOR_KOM_KeyDown(sender As Object, e As KeyEventArgs) Handles DRUVOR_KOM.KeyDown
		Select Case e.KeyValue
			Case 38
				Me.F8.Focus()
			Case 40
				Me.F8.Focus()
			Case 39 'Rechts
			Case 37 'Links
			Case 34 'PgDown
			Case 36 'POS1
			Case 13
				Me.F8.Focus()
			Case 35 'Ende
		End Select
	End Sub

	''' <summary>
	''' Restores the layout to the fixed position 238 and width 194, whatever it was before Enter.
	''' It then asks, each time the box is left, whether the text should be stored in the selected
	''' template. Only DollarStatus = 1 after ASK writes the comment to
	''' DRUCKVORLAGEN\&lt;name&gt;.LST.
	''' </summary>
	Private Sub DRUVOR_KOM_Leave(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Leave
		Me.DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
		Me.DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
		Me.Refresh()
		Dim _Tmp() As String = Me.DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
		Me.DRUVOR_KOM.Location = New System.Drawing.Point(238, Me.DRUVOR_KOM.Location.Y)
		Me.DRUVOR_KOM.Width = 194
		Me.DD_DV.Show()
		Me.LB_Druckvorlagen.Text = "Druckvorlagen"
		ASKText = ""
		PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
		PutItemID(ASKText, "T1", "'" & Me.DRUVOR_KOM.Text & "'")
		PutItemID(ASKText, "T2", "in die Druckvorlage")
		PutItemID(ASKText, "T3", "'" & _Tmp(0) & "'")
		PutItemID(ASKText, "T4", "übernommen werden?")
		PutItemID(ASKText, "T5", "")
		PutItemID(ASKText, "B0", "OK")
		PutItemID(ASKText, "B1", "Nein")
		PutItemID(ASKText, "B2", "")
		PutItemID(ASKText, "B3", "")
		PutItemID(ASKText, "B4", "")
		PutItemID(ASKText, "B5", "")
		PutItemID(ASKText, "BI", "?")
		DollarStatus = 0
		Call ASK()
		If DollarStatus = 1 Then
			Dim kom As New LLKommentar()
			Dim Datei As String = ""
			kom.SchreibeKommentar(DRUCKVORLAGEN & "\" & _Tmp(0) & ".LST", GLDLLVar.LL_LicensingInfo, Me.DRUVOR_KOM.Text, Datei)
		End If
	End Sub

	''' <summary>
	''' A click that would clear the checked item re-checks it and reopens the dropdown, so one
	''' quantity source always stays selected. A real switch unchecks the other two, relabels the
	''' button (blue for LV quantities) and reloads.
	''' </summary>
	Private Sub tsm_MH_LV_Click(sender As Object, e As EventArgs) Handles tsm_MH_LV.Click
		If tsm_MH_LV.Checked = False Then
			tsm_MH_LV.Checked = True
			tssb_MH.ShowDropDown()
			Exit Sub
		End If
		tsm_MH_LV.Checked = True
		tsm_MH_FA.Checked = False
		tsm_MH_VA.Checked = False
		tssb_MH.ToolTipText = "Mengenherkunft: LV-Mengen"
		tssb_MH.Text = "Mengenherkunft: LV-Mengen"
		tssb_MH.ForeColor = Color.Blue
		tssb_MH.BackColor = HeaderFarbe
		Call L_NR()
		Call L_LESE_KA()
		Dim _VON As String = ""
		Dim _BIS As String = "ZZZZZZZZZZ"
		Call L_ANZ(_VON, _BIS)
	End Sub

	''' <summary>
	''' Same flow for invoiced quantities, with the button shown in red.
	''' </summary>
	Private Sub tsm_MH_FA_Click(sender As Object, e As EventArgs) Handles tsm_MH_FA.Click
		If tsm_MH_FA.Checked = False Then
			tsm_MH_FA.Checked = True
			tssb_MH.ShowDropDown()
			Exit Sub
		End If
		tsm_MH_FA.Checked = True
		tsm_MH_LV.Checked = False
		tsm_MH_VA.Checked = False
		tssb_MH.ToolTipText = "Mengenherkunft: Fakturmengen"
		tssb_MH.Text = "Mengenherkunft: Fakturmengen"
		tssb_MH.ForeColor = Color.Red
		tssb_MH.BackColor = HeaderFarbe
		Call L_NR()
		Call L_LESE_KA()
		Dim _VON As String = ""
		Dim _BIS As String = "ZZZZZZZZZZ"
		Call L_ANZ(_VON, _BIS)
	End Sub

	''' <summary>
	''' Same flow for VA quantities, also shown in red.
	''' </summary>
	Private Sub tsm_MH_VA_Click(sender As Object, e As EventArgs) Handles tsm_MH_VA.Click
		If tsm_MH_VA.Checked = False Then
			tsm_MH_VA.Checked = True
			tssb_MH.ShowDropDown()
			Exit Sub
		End If
		tsm_MH_VA.Checked = True
		tsm_MH_LV.Checked = False
		tsm_MH_FA.Checked = False
		tssb_MH.ToolTipText = "Mengenherkunft: VA Mengen"
		tssb_MH.Text = "Mengenherkunft: VA Mengen"
		tssb_MH.ForeColor = Color.Red
		tssb_MH.BackColor = HeaderFarbe
		Call L_NR()
		Call L_LESE_KA()
		Dim _VON As String = ""
		Dim _BIS As String = "ZZZZZZZZZZ"
		Call L_ANZ(_VON, _BIS)
	End Sub
End Class
