' L_START is the startup routine for the KADFA900 form. If variant "900" appears in
' BAR_Global.VerboteneVarianten, it shows a one-button message and closes the form. Otherwise it
' loads card settings and language, opens two ODBC connections, and prepares six data adapters
' (ADUSER, ADFAUSER, KAUSER, KAUSERE, KAUSERZ, KAVOR). Each adapter is filled once to get its
' table layout, and then gets generated insert, update and delete commands. After the L_HOLE_* and
' L_LESE_US loads, it colors the controls, adjusts the layout for small screens and locks
' admin-only controls. Any adapter failure leaves the routine early, so the later loads and
' styling never run.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinToolbars
Imports CYLARIA.ENTW

Partial Public Class KADFA900
    Inherits iBSForm

    '*
    '*** Anmeldung
    '*
    Sub L_START()

        ' The forbidden-variant check runs before any connection is opened, so a blocked user
        ' never touches the databases.
        If BAR_Global.VerboteneVarianten.IndexOf("900") >= 0 Then

            ' The dialog text is built in BAR_Global.ASKText, which is emptied first and then
            ' filled slot by slot through PutItemID. T0 carries the only message line and B0 the
            ' only button caption, "OK"; every other T and B slot is written as empty.
            BAR_Global.ASKText = ""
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

            ' DollarStatus is 0 while the message is shown. Later in this routine it is set to
            ' -999 when connecting fails and to -1 when startup completes.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

            ' Closing here is the whole blocked path; every setup step lives in the Else branch,
            ' so none of it runs for this form instance.
            Me.Close()

        Else

            ' Init Karteinstellungen
            KASOUT.START_INI()

            ' Init Sprache
            L_SCHRIST()

            ' System Connect
            Try
                ' Verbinden
                cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
                ' cnnPGMDBIBS serves the ADUSER and ADFAUSER adapters; cnnPGMKAIBS serves the four
                ' KA tables below.
                cnnPGMDBIBS.Open()
                cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
                cnnPGMKAIBS.Open()
            Catch ex As Exception
                ' The exception is not reported and the routine carries on. DbDataAdapter.Fill
                ' opens a closed connection itself, so a connection that failed here is tried
                ' again at the first Fill, and a failure there is reported and ends L_START.
                BAR_Global.DollarStatus = -999
            End Try

            ' ***
            ' *** VGM
            ' **
            Dim daADUSER_Select As New OdbcCommand
            daADUSER_Select.Parameters.Clear()
            Try
                daADUSER_Select.Connection = cnnPGMDBIBS
                ' ODBC binds the "?" marker by position, not by the parameter name, so the single
                ' parameter added next supplies it.
                daADUSER_Select.CommandText = "SELECT * FROM ADUSER WHERE BENUTZER = ?"
                ' BENUTZER is queried with "-1". Fill builds the DataTable's columns from the
                ' result schema even when no row matches, so dtADUSER gets its layout whatever
                ' rows come back.
                daADUSER_Select.Parameters.Add("BENUTZER", OdbcType.Char).Value = "-1"
                daADUSER_Select.CommandType = CommandType.Text
                ' SelectCommand must be in place before Fill and before the command builder,
                ' because OdbcCommandBuilder derives its statements from this SELECT.
                daADUSER.SelectCommand = daADUSER_Select
                dtADUSER = New DataTable
                daADUSER.Fill(dtADUSER)

            Catch ex As Exception
                ' Fehlermeldung receives the current stack trace and the exception. Exit Sub then
                ' leaves the remaining adapters unset, skips all L_HOLE_* loads and styling, and
                ' leaves DollarStatus unchanged.
                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                Exit Sub
            Finally

            End Try

            Try
                ' The builder reads the schema of the SELECT above. GetUpdateCommand and
                ' GetDeleteCommand throw when the result has no key or unique column, and the
                ' Catch reports that. Passing True names the generated parameters after the table
                ' columns.
                cbADUSER = New OdbcCommandBuilder(daADUSER)
                daADUSER.InsertCommand = cbADUSER.GetInsertCommand(True)
                daADUSER.UpdateCommand = cbADUSER.GetUpdateCommand(True)
                daADUSER.DeleteCommand = cbADUSER.GetDeleteCommand(True)
            Catch ex As Exception
                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                Exit Sub
            Finally
            End Try

            ' ***
            ' *** VGM
            ' **
            Dim daADFAUSER_Select As New OdbcCommand
            daADFAUSER_Select.Parameters.Clear()
            Try
                daADFAUSER_Select.Connection = cnnPGMDBIBS
                ' Same pattern as ADUSER: the layout comes from a query on BENUTZER = "-1" over
                ' cnnPGMDBIBS, and dtADFAUSER holds the result.
                daADFAUSER_Select.CommandText = "SELECT * FROM ADFAUSER WHERE BENUTZER = ?"
                daADFAUSER_Select.Parameters.Add("BENUTZER", OdbcType.Char).Value = "-1"
                daADFAUSER_Select.CommandType = CommandType.Text
                daADFAUSER.SelectCommand = daADFAUSER_Select
                dtADFAUSER = New DataTable
                daADFAUSER.Fill(dtADFAUSER)

            Catch ex As Exception
                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                Exit Sub
            Finally

            End Try

            Try
                ' This builder works only with daADFAUSER's SelectCommand, so the generated
                ' statements change whenever that SELECT changes.
                cbADFAUSER = New OdbcCommandBuilder(daADFAUSER)
                daADFAUSER.InsertCommand = cbADFAUSER.GetInsertCommand(True)
                daADFAUSER.UpdateCommand = cbADFAUSER.GetUpdateCommand(True)
                daADFAUSER.DeleteCommand = cbADFAUSER.GetDeleteCommand(True)
            Catch ex As Exception
                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                Exit Sub
            Finally
            End Try

            ' ***
            ' *** KUNDENANSPRECHPARTNER
            ' ***
            Dim daKAUSER_Select As New OdbcCommand
            daKAUSER_Select.Parameters.Clear()
            Try
                ' From here on the adapters use cnnPGMKAIBS, the connection opened from
                ' AppVar.cnnStrgKAIBS.
                daKAUSER_Select.Connection = cnnPGMKAIBS
                daKAUSER_Select.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
                daKAUSER_Select.Parameters.Add("BENUTZER", OdbcType.Char).Value = "-1"
                daKAUSER_Select.CommandType = CommandType.Text
                daKAUSER.SelectCommand = daKAUSER_Select
                dtKAUSER = New DataTable
                daKAUSER.Fill(dtKAUSER)

            Catch ex As Exception
                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                Exit Sub
            Finally

            End Try

            Try
                ' If this step fails, the KAUSERE, KAUSERZ and KAVOR adapters stay unprepared,
                ' because Exit Sub skips them.
                cbKAUSER = New OdbcCommandBuilder(daKAUSER)
                daKAUSER.InsertCommand = cbKAUSER.GetInsertCommand(True)
                daKAUSER.UpdateCommand = cbKAUSER.GetUpdateCommand(True)
                daKAUSER.DeleteCommand = cbKAUSER.GetDeleteCommand(True)
            Catch ex As Exception
                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                Exit Sub
            Finally
            End Try

            ' ***
            ' *** KUNDENEINRICHTUNG
            ' ***
            Dim daKAUSERE_Select As New OdbcCommand
            daKAUSERE_Select.Parameters.Clear()
            Try
                daKAUSERE_Select.Connection = cnnPGMKAIBS
                ' KAUSERE follows the same fill-then-build sequence on the KA connection.
                daKAUSERE_Select.CommandText = "SELECT * FROM KAUSERE WHERE BENUTZER = ?"
                daKAUSERE_Select.Parameters.Add("BENUTZER", OdbcType.Char).Value = "-1"
                daKAUSERE_Select.CommandType = CommandType.Text
                daKAUSERE.SelectCommand = daKAUSERE_Select
                dtKAUSERE = New DataTable
                daKAUSERE.Fill(dtKAUSERE)

            Catch ex As Exception
                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                Exit Sub
            Finally

            End Try

            Try
                ' Generated commands are assigned to the adapter properties right away, so later
                ' code can call daKAUSERE.Update without building commands itself.
                cbKAUSERE = New OdbcCommandBuilder(daKAUSERE)
                daKAUSERE.InsertCommand = cbKAUSERE.GetInsertCommand(True)
                daKAUSERE.UpdateCommand = cbKAUSERE.GetUpdateCommand(True)
                daKAUSERE.DeleteCommand = cbKAUSERE.GetDeleteCommand(True)
            Catch ex As Exception
                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                Exit Sub
            Finally
            End Try

            ' ***
            ' *** KUNDENANSPRECHPARTNER ZUORDNUNG
            ' ***
            Dim daKAUSERZ_Select As New OdbcCommand
            daKAUSERZ_Select.Parameters.Clear()
            Try
                daKAUSERZ_Select.Connection = cnnPGMKAIBS
                ' KAUSERZ is filtered on BENUTZER like the other tables, and its layout is loaded
                ' into a fresh dtKAUSERZ.
                daKAUSERZ_Select.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                daKAUSERZ_Select.Parameters.Add("BENUTZER", OdbcType.Char).Value = "-1"
                daKAUSERZ_Select.CommandType = CommandType.Text
                daKAUSERZ.SelectCommand = daKAUSERZ_Select
                dtKAUSERZ = New DataTable
                daKAUSERZ.Fill(dtKAUSERZ)

            Catch ex As Exception
                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                Exit Sub
            Finally

            End Try

            Try
                ' The same error handling applies: any failure is reported and ends startup before
                ' the KAVOR adapter is prepared.
                cbKAUSERZ = New OdbcCommandBuilder(daKAUSERZ)
                daKAUSERZ.InsertCommand = cbKAUSERZ.GetInsertCommand(True)
                daKAUSERZ.UpdateCommand = cbKAUSERZ.GetUpdateCommand(True)
                daKAUSERZ.DeleteCommand = cbKAUSERZ.GetDeleteCommand(True)
            Catch ex As Exception
                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                Exit Sub
            Finally
            End Try
            ' ***
            ' *** KUNDEN - VORLIEBEN
            ' ***
            Dim daKAVOR_Select As New OdbcCommand
            daKAVOR_Select.Parameters.Clear()
            Try
                daKAVOR_Select.Connection = cnnPGMKAIBS
                ' KAVOR is the last adapter prepared; only after it succeeds does startup reach
                ' the L_HOLE_* calls.
                daKAVOR_Select.CommandText = "SELECT * FROM KAVOR WHERE BENUTZER = ?"
                daKAVOR_Select.Parameters.Add("BENUTZER", OdbcType.Char).Value = "-1"
                daKAVOR_Select.CommandType = CommandType.Text
                daKAVOR.SelectCommand = daKAVOR_Select
                dtKAVOR = New DataTable
                daKAVOR.Fill(dtKAVOR)

            Catch ex As Exception
                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                Exit Sub
            Finally

            End Try

            Try
                ' The insert, update and delete commands for KAVOR come from the builder in the
                ' same way as for the other five tables.
                cbKAVOR = New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
            Catch ex As Exception
                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                Exit Sub
            Finally
            End Try

            ' The loads run only after all six adapters and their commands exist. L_LESE_US is
            ' called with "JA" directly after L_HOLE_US.
            L_HOLE_VG()
            L_HOLE_KU()

            L_HOLE_US()
            L_LESE_US("JA")

            L_HOLE_BE()
            L_HOLE_PR()
            L_HOLE_BM()
            L_HOLE_SA()
            L_HOLE_ST()
            L_HOLE_KT()
            L_HOLE_PV()

            ' Fenster
            Me.AutoScroll = True
            ' The caption appends DD_USER.Value, so it is built after the loads above rather than
            ' before them.
            Me.Text = Me_Text & " Benutzer: " & DD_USER.Value
            ' 9999 is passed as the status text width.
            iBS_SetStatusTextWidth(9999)

            ' Status - Zeile
            iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
            iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

            ' On screens under 1024 pixels tall, the form is sized 50 pixels shorter than the
            ' screen. For example, SCREEN_VER 768 gives a height of 718. Panel1 then anchors only
            ' top, left and right, so it no longer follows the bottom edge.
            If BAR_Global.SCREEN_VER < 1024 Then
                Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                Me.Height = BAR_Global.SCREEN_VER - 50
            End If

            ' Funktionstasten
            F7.ForeColor = BAR_Global.F7_FARBE_V
            F7.BackColor = BAR_Global.F7_FARBE_H
            F8.ForeColor = BAR_Global.F8_FARBE_V
            F8.BackColor = BAR_Global.F8_FARBE_H

            ' For non-administrators, this block disables the user dropdown, the admin checkbox,
            ' the delete button, DD_LKA and the first two price ranges. The price ranges also get
            ' a black Appearance.BackColor.
            If Not AppVar.ADMINISTRATOR Then

                DD_USER.Enabled = False
                CB_ADMIN.Enabled = False

                ' Button Sortierung
                B_LOESCH.Enabled = False

                'Dropdown
                DD_LKA.Enabled = False

                ' Preise
                PR_VON1.Enabled = False
                PR_VON1.Appearance.BackColor = Color.Black
                PR_BIS1.Enabled = False
                PR_BIS1.Appearance.BackColor = Color.Black
                PR_VON2.Enabled = False
                PR_VON2.Appearance.BackColor = Color.Black
                PR_BIS2.Enabled = False
                PR_BIS2.Appearance.BackColor = Color.Black

                ' The refresh repaints the disabled and blackened controls before the remaining
                ' styling continues.
                Me.Refresh()

            End If

            ' The new-user input, its label, its name field and the B_NEU button all start hidden.
            USER_NEU.Visible = False
            USER_NEU_LB.Visible = False
            USER_NEU_NAME.Visible = False
            B_NEU.Visible = False

            'Karte
            FELD_AKT.ForeColor = Color.FromArgb(255, farbe_akt_vr, farbe_akt_vg, farbe_akt_vb)
            FELD_AKT.BackColor = Color.FromArgb(255, farbe_akt_hr, farbe_akt_hg, farbe_akt_hb)

            FELD_ANZ.ForeColor = Color.FromArgb(255, farbe_anz_vr, farbe_anz_vg, farbe_anz_vb)
            FELD_ANZ.BackColor = Color.FromArgb(255, farbe_anz_hr, farbe_anz_hg, farbe_anz_hb)

            FELD_WIF.ForeColor = Color.FromArgb(255, farbe_wif_vr, farbe_wif_vg, farbe_wif_vb)
            FELD_WIF.BackColor = Color.FromArgb(255, farbe_wif_hr, farbe_wif_hg, farbe_wif_hb)

            FELD_PRO.ForeColor = Color.FromArgb(255, farbe_pro_vr, farbe_pro_vg, farbe_pro_vb)
            FELD_PRO.BackColor = Color.FromArgb(255, farbe_pro_hr, farbe_pro_hg, farbe_pro_hb)

            FELD_NOTIZ.ForeColor = Color.FromArgb(255, farbe_notiz_vr, farbe_notiz_vg, farbe_notiz_vb)
            FELD_NOTIZ.BackColor = Color.FromArgb(255, farbe_notiz_hr, farbe_notiz_hg, farbe_notiz_hb)

            FELD_HIL.ForeColor = Color.FromArgb(255, farbe_hil_vr, farbe_hil_vg, farbe_hil_vb)
            FELD_HIL.BackColor = Color.FromArgb(255, farbe_hil_hr, farbe_hil_hg, farbe_hil_hb)

            FELD_HIR.ForeColor = Color.FromArgb(255, farbe_hir_vr, farbe_hir_vg, farbe_hir_vb)
            FELD_HIR.BackColor = Color.FromArgb(255, farbe_hir_hr, farbe_hir_hg, farbe_hir_hb)

            FELD_HIG.ForeColor = Color.FromArgb(255, farbe_hig_vr, farbe_hig_vg, farbe_hig_vb)
            FELD_HIG.BackColor = Color.FromArgb(255, farbe_hig_hr, farbe_hig_hg, farbe_hig_hb)

            FELD_HIS.ForeColor = Color.FromArgb(255, farbe_his_vr, farbe_his_vg, farbe_his_vb)
            FELD_HIS.BackColor = Color.FromArgb(255, farbe_his_hr, farbe_his_hg, farbe_his_hb)

            OZANZ.ForeColor = Color.FromArgb(255, ozanz_farbe_vr, ozanz_farbe_vg, ozanz_farbe_vb)
            OZANZ.BackColor = Color.FromArgb(255, ozanz_farbe_hr, ozanz_farbe_hg, ozanz_farbe_hb)

            ' Grid
            GRID1_Z1.ForeColor = Color.FromArgb(255, poanz_farbe_v1r, poanz_farbe_v1g, poanz_farbe_v1b)
            GRID1_Z1.BackColor = Color.FromArgb(255, poanz_farbe_h1r, poanz_farbe_h1g, poanz_farbe_h1b)

            GRID1_Z2.ForeColor = Color.FromArgb(255, poanz_farbe_v2r, poanz_farbe_v2g, poanz_farbe_v2b)
            GRID1_Z2.BackColor = Color.FromArgb(255, poanz_farbe_h2r, poanz_farbe_h2g, poanz_farbe_h2b)

            GRID1_Z3.ForeColor = Color.FromArgb(255, poanz_farbe_v3r, poanz_farbe_v3g, poanz_farbe_v3b)
            GRID1_Z3.BackColor = Color.FromArgb(255, poanz_farbe_h3r, poanz_farbe_h3g, poanz_farbe_h3b)

            GRID2_Z1.ForeColor = Color.FromArgb(255, ekanz_farbe_v1r, ekanz_farbe_v1g, ekanz_farbe_v1b)
            GRID2_Z1.BackColor = Color.FromArgb(255, ekanz_farbe_h1r, ekanz_farbe_h1g, ekanz_farbe_h1b)

            GRID2_Z2.ForeColor = Color.FromArgb(255, ekanz_farbe_v2r, ekanz_farbe_v2g, ekanz_farbe_v2b)
            GRID2_Z2.BackColor = Color.FromArgb(255, ekanz_farbe_h2r, ekanz_farbe_h2g, ekanz_farbe_h2b)

            GRID3_Z1.ForeColor = Color.FromArgb(255, tlanz_farbe_vr, tlanz_farbe_vg, tlanz_farbe_vb)
            GRID3_Z1.BackColor = Color.FromArgb(255, tlanz_farbe_hr, tlanz_farbe_hg, tlanz_farbe_hb)

            GRID_ZA.ForeColor = Color.FromArgb(255, akt_zeile_vr, akt_zeile_vg, akt_zeile_vb)
            GRID_ZA.BackColor = Color.FromArgb(255, akt_zeile_hr, akt_zeile_hg, akt_zeile_hb)

            ' The F7, F8 and F12 key samples are colored from f7_/f8_/f12_ channel fields. The F7
            ' and F8 buttons above use BAR_Global colors instead.
            F7_TASTE.ForeColor = Color.FromArgb(255, f7_farbe_vr, f7_farbe_vg, f7_farbe_vb)
            F7_TASTE.BackColor = Color.FromArgb(255, f7_farbe_hr, f7_farbe_hg, f7_farbe_hb)

            F8_TASTE.ForeColor = Color.FromArgb(255, f8_farbe_vr, f8_farbe_vg, f8_farbe_vb)
            F8_TASTE.BackColor = Color.FromArgb(255, f8_farbe_hr, f8_farbe_hg, f8_farbe_hb)

            F12_TASTE.ForeColor = Color.FromArgb(255, f12_farbe_vr, f12_farbe_vg, f12_farbe_vb)
            F12_TASTE.BackColor = Color.FromArgb(255, f12_farbe_hr, f12_farbe_hg, f12_farbe_hb)

            FELD_STATUS.ForeColor = Color.FromArgb(255, status_farbe_vr, status_farbe_vg, status_farbe_vb)
            FELD_STATUS.BackColor = Color.FromArgb(255, status_farbe_hr, status_farbe_hg, status_farbe_hb)

            FELD_UPB.ForeColor = Color.FromArgb(255, upb_farbe_vr, upb_farbe_vg, upb_farbe_vb)
            FELD_UPB.BackColor = Color.FromArgb(255, upb_farbe_hr, upb_farbe_hg, upb_farbe_hb)

            ' Menü
            TT_DELAY.ForeColor = BAR_Global.FARBE_ANZ_V
            TT_DELAY.BackColor = BAR_Global.FARBE_ANZ_H

            UD_SS.ForeColor = BAR_Global.FARBE_ANZ_V
            UD_SS.BackColor = BAR_Global.FARBE_ANZ_H

            ' Filter
            PR_GRUPPE.ForeColor = BAR_Global.FARBE_ANZ_V
            PR_GRUPPE.BackColor = BAR_Global.FARBE_ANZ_H
            ' These lines set the control's own BackColor. For non-administrators, the black set
            ' earlier went to Appearance.BackColor, which is a separate property.
            PR_VON1.ForeColor = BAR_Global.FARBE_ANZ_V
            PR_VON1.BackColor = BAR_Global.FARBE_ANZ_H
            PR_BIS1.ForeColor = BAR_Global.FARBE_ANZ_V
            PR_BIS1.BackColor = BAR_Global.FARBE_ANZ_H
            PR_VON2.ForeColor = BAR_Global.FARBE_ANZ_V
            PR_VON2.BackColor = BAR_Global.FARBE_ANZ_H
            PR_BIS2.ForeColor = BAR_Global.FARBE_ANZ_V
            PR_BIS2.BackColor = BAR_Global.FARBE_ANZ_H
            PR_VON3.ForeColor = BAR_Global.FARBE_ANZ_V
            PR_VON3.BackColor = BAR_Global.FARBE_ANZ_H
            PR_BIS3.ForeColor = BAR_Global.FARBE_ANZ_V
            PR_BIS3.BackColor = BAR_Global.FARBE_ANZ_H
            PR_VON4.ForeColor = BAR_Global.FARBE_ANZ_V
            PR_VON4.BackColor = BAR_Global.FARBE_ANZ_H
            PR_BIS4.ForeColor = BAR_Global.FARBE_ANZ_V
            PR_BIS4.BackColor = BAR_Global.FARBE_ANZ_H
            PR_VON5.ForeColor = BAR_Global.FARBE_ANZ_V
            PR_VON5.BackColor = BAR_Global.FARBE_ANZ_H
            PR_BIS5.ForeColor = BAR_Global.FARBE_ANZ_V
            PR_BIS5.BackColor = BAR_Global.FARBE_ANZ_H

            ' All five DD_STA dropdowns get the same display colors as the price fields.
            DD_STA1.ForeColor = BAR_Global.FARBE_ANZ_V
            DD_STA1.BackColor = BAR_Global.FARBE_ANZ_H
            DD_STA2.ForeColor = BAR_Global.FARBE_ANZ_V
            DD_STA2.BackColor = BAR_Global.FARBE_ANZ_H
            DD_STA3.ForeColor = BAR_Global.FARBE_ANZ_V
            DD_STA3.BackColor = BAR_Global.FARBE_ANZ_H
            DD_STA4.ForeColor = BAR_Global.FARBE_ANZ_V
            DD_STA4.BackColor = BAR_Global.FARBE_ANZ_H
            DD_STA5.ForeColor = BAR_Global.FARBE_ANZ_V
            DD_STA5.BackColor = BAR_Global.FARBE_ANZ_H

            ' L_HOLE_SA runs here a second time, after the filter controls have received their
            ' colors.
            L_HOLE_SA()

            ' StartMerker becomes False only on this full startup path. The blocked path and every
            ' early Exit Sub leave it untouched.
            StartMerker = False

            ' Tooltips follow the global switch BAR_Global.TOOLTIP_EIN.
            UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN

            iBS_SetStatusText("")
            Me.Refresh()

            ' Reaching this line sets DollarStatus to -1, which also replaces a -999 left by a
            ' failed connection attempt at the top.
            BAR_Global.DollarStatus = -1

            ' This second non-administrator block runs after all styling and disables five more
            ' checkboxes. Together with the block above, it forms the full set of admin-only
            ' controls that L_START locks.
            If Not AppVar.ADMINISTRATOR Then
                CB_KAL.Enabled = False
                CB_KAL_L.Enabled = False
                CB_AUS.Enabled = False
                CB_MAS.Enabled = False
                CB_ALF.Enabled = False
            End If

        End If

    End Sub
End Class
