' Runs the form's startup. If "920" is found in the forbidden-variants list, it shows an
' access-denied prompt through ASK and closes the form. Otherwise it initializes the form, opens
' two database connections, fits the layout to short screens, disables several controls and loads
' data through L_HOLE_VG and L_HOLE_FM.
Imports System.Drawing.Printing

Partial Public Class KADGL920
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Sub L_START()"
	Sub L_START()
		If BAR_Global.VerboteneVarianten.IndexOf("920") >= 0 Then
			BAR_Global.ASKText = ""
			' ASKText is rebuilt from empty as keyed items: T0 holds the message, B0 the only
			' button label, and BI is set to "!".
			GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
			GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
			GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
			GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
			GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
			GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
			GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
			GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
			GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
			GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
			GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
			GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
			GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "!")
			BAR_Global.DollarStatus = 0
			ASK()
			Me.Close()
		Else
			START_INI()
			L_SCHRIST()
			PALAB(Me)
			If AppVar.BENUTZER = "dev" Then
			Else
				tssi_MB.Visible = False
				ToolStripSeparator4.Visible = False
			End If

			' A failed Open is swallowed and only sets DollarStatus to -999, so startup continues.
			' If the first Open fails, the second is skipped.
			Try
				cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
				cnnPGMDBIBS.Open()
				cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
				cnnPGMKAIBS.Open()
			Catch ex As Exception
				BAR_Global.DollarStatus = -999
			End Try

			Me.Text = Me_Text

			iBS_SetStatusTextWidth(9999)
			iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
			iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

			' Example: on a 700-pixel-high screen, the form height becomes 650.
			If BAR_Global.SCREEN_VER < 737 Then
				Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
				Me.Height = BAR_Global.SCREEN_VER - 50
			End If

			CB_KAL.Enabled = False
			CB_AUS.Enabled = False
			CB_ALF.Enabled = False
			CB_MAS.Enabled = False
			CB_DB.Enabled = False

			LIZMAX.Enabled = False
			LIZAKT.Enabled = False
			AUANZ.Enabled = False
			AUANZ.Visible = False

			L_HOLE_VG()
			L_HOLE_FM()

			UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
			UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY

			' BARCODE stays enabled only for administrators.
			If AppVar.ADMINISTRATOR = False Then
				BARCODE.Enabled = False
			End If
		End If
	End Sub
#End Region

End Class
