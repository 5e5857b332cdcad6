' Prepares the KAL280 form at startup and writes its current settings back to the database.
' L_START checks access, opens both ODBC connections, runs the loaders in a fixed order under a
' seven-step progress bar, builds the empty bidder and trade tables, and prepares the KABPRO and
' KABPRI adapters. It then fills the printer list, colours the controls and reads a global RTF
' switch. L_SETZE_VG reads this form's KAVOR row for the current user, rewrites its DRVOR settings
' string from the controls, saves it and then calls L_SETZE_PR. Both methods share daKAVOR and
' dtKAVOR, and L_SETZE_VG needs cnnPGMKAIBS, which L_START opens.
Imports GL

Partial Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Saves the form's state into the DRVOR column of the KAVOR row keyed by the form's Name and
    ''' the current user. If no such row exists, Rows(0) throws, the Catch reports the error, and
    ''' nothing is saved.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim CMD As New Odbc.OdbcCommand

        CMD.Parameters.Clear()

        Try
            CMD.Connection = cnnPGMKAIBS

            CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            CMD.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            CMD.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            CMD.CommandType = CommandType.Text
            ' Setting the select command first lets the command builder below derive the insert,
            ' update and delete statements from the same KAVOR query.
            daKAVOR.SelectCommand = CMD

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim CB As New Odbc.OdbcCommandBuilder(daKAVOR)
            ' Passing True makes the generated commands name their parameters after the columns.
            daKAVOR.InsertCommand = CB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = CB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = CB.GetDeleteCommand(True)

            Dim VG As String = ""

            ' VG starts as the stored DRVOR text, and each PutItemID call below works on that same
            ' string, which is written back into the row afterwards.
            VG = dtKAVOR.Rows(0).Item("DRVOR")
            Dim DRVOR As DataRow = dtKAVOR.Rows(0)

            ' The window position is stored so the form can be placed there again.
            Call PutItemID(VG, "X_POS", Location.X)
            Call PutItemID(VG, "Y_POS", Location.Y)

            'KOPFDATEN

            Call PutItemID(VG, "Vorlage", DD_DV.Value)
            Call PutItemID(VG, "UZEI", H_UZEI.Value)
            Call PutItemID(VG, "OGR", iBSStr(DD_OGR.Value).Trim)

            ' Menu and checkbox states are stored as "T" or "F" throughout.
            If tsm_CENTER.Checked = True Then
                Call PutItemID(VG, "ZENTRIERT", "T")
            Else
                Call PutItemID(VG, "ZENTRIERT", "F")
            End If

            If tsm_SCHRIST.Checked = True Then
                Call PutItemID(VG, "tsm_SCHRIST", "T")
            Else
                Call PutItemID(VG, "tsm_SCHRIST", "F")
            End If

            ' CB_AUFTRAG decides which key receives the H_ART value: "AUF" when checked, otherwise
            ' "ART". The other key is not touched in this call.
            If CB_AUFTRAG.Checked = True Then
                Call PutItemID(VG, "AUF", iBSStr(H_ART.Value).Trim)
            Else
                Call PutItemID(VG, "ART", iBSStr(H_ART.Value).Trim)
            End If

            Call PutItemID(VG, "TEXT_A", iBSStr(H_ATXNR.Value))
            Call PutItemID(VG, "TEXT_E", iBSStr(H_ETXNR.Value))

            'Einstellungsdialog

            Call PutItemID(VG, "PfadnameMail", PfadnameMail)
            Call PutItemID(VG, "PfadnameAnhang", PfadnameAnhang)
            Call PutItemID(VG, "DD_DRU", DD_DRU.Text)
            Call PutItemID(VG, "tst_Textposition", tst_Textposition.Text)
            Call PutItemID(VG, "tsm_ENDE", If(tsm_ENDE.Checked = True, "T", "F"))
            Call PutItemID(VG, "tsm_KEISEI", If(tsm_KEISEI.Checked = True, "T", "F"))
            Call PutItemID(VG, "tsm_OUTLOOK", If(tsm_OUTLOOK.Checked = True, "T", "F"))
            Call PutItemID(VG, "GW_VOR", If(tsm_GW_VOR.Checked = True, "T", "F"))
            Call PutItemID(VG, "BIEBA", If(tsm_BIEBA.Checked = True, "T", "F"))
            Call PutItemID(VG, "MAIL", If(CB_EM.Checked = True, "T", "F"))

            'Seitenvorschub

            If tsm_HSTU.Checked = True Then
                Call PutItemID(VG, "NeueSeite", "T")
                Call PutItemID(VG, "Mit_SWJ", "F")
            ElseIf tsm_JSTU.Checked = True Then
                Call PutItemID(VG, "Mit_SWJ", "T")
                Call PutItemID(VG, "NeueSeite", "F")
            Else
                Call PutItemID(VG, "NeueSeite", "F")
                Call PutItemID(VG, "Mit_SWJ", "F")
            End If

            'Ausgaberadio

            If CB_PDF.Checked = True Then
                Call PutItemID(VG, "AUSGABE", "P")
            ElseIf CB_VOR.Checked = True Then
                Call PutItemID(VG, "AUSGABE", "V")
            ElseIf CB_DRD.Checked = True Then
                Call PutItemID(VG, "AUSGABE", "D")
            ElseIf CB_DRW.Checked = True Then
                Call PutItemID(VG, "AUSGABE", "W")
            ElseIf CB_EXL.Checked = True Then
                Call PutItemID(VG, "AUSGABE", "E")
            End If

            Call PutItemID(VG, "PDF_1", If(CB_PDF_1.Checked = True, "T", "F"))

            Call PutItemID(VG, "Mit_LT", If(CB_LT.Checked = True, "T", "F"))
            Call PutItemID(VG, "Mit_KT", If(CB_KT.Checked = True, "T", "F"))
            Call PutItemID(VG, "Mit_BLANKO", If(CB_BLANKO.Checked = True, "T", "F"))
            Call PutItemID(VG, "Mit_VB", If(CB_VB.Checked = True, "T", "F"))
            Call PutItemID(VG, "Mit_ANSCH", If(CB_ANSCH.Checked = True, "T", "F"))
            Call PutItemID(VG, "Mit_ST", If(CB_ST.Checked = True, "T", "F"))

            ' PROGRAMM and BENUTZER are written again with the same key values that were used to
            ' select the row. Update then sends the changed row through the generated
            ' UpdateCommand.
            DRVOR.Item("DRVOR") = VG
            DRVOR.Item("PROGRAMM") = Name
            DRVOR.Item("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' On any failure, Fehlermeldung receives the stack trace and the exception, and Exit
            ' Sub skips L_SETZE_PR. The Finally block still disposes CMD.
            Dim S As New Diagnostics.StackTrace()
            Dim FM As New Fehlermeldung(S, ex)
            Exit Sub
        Finally
            If Not CMD Is Nothing Then
                CMD.Dispose()
            End If
        End Try

        ' L_SETZE_PR runs only after the settings were saved without error.
        Call L_SETZE_PR()

    End Sub

    ''' <summary>
    ''' Startup sequence for the form. The loader order is kept as written, and the form stays
    ''' visible but disabled until loading ends.
    ''' </summary>
    Sub L_START()

        ' Access is denied when "280" occurs anywhere in VerboteneVarianten. For example,
        ' "270,280" gives IndexOf 4, so the message box is shown and the form closes.
        If VerboteneVarianten.IndexOf("280") >= 0 Then
            ' ASKText is rebuilt from empty as key/value entries: message lines T0–T5, buttons
            ' B0–B5 and BI. Only T0, B0 and BI are non-empty.
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            Call ASK()
            Close()
            Exit Sub
        End If

        Call KASOUT.START_INI()

        Call L_SCHRIST()
        Call PALAB(Me)

        Cursor = Cursors.WaitCursor

        UGANZ.Hide()
        BIANZ.Hide()
        GWANZ.Hide()

        iBS_SetStatusText("")

        Refresh()

        UPB.Width = 250
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' A connection failure only sets DollarStatus to -999. The loaders below still run, and
        ' the form closes at the DollarStatus check after L_HOLE_PG.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
        End Try

        Text = Me_Text

        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' On short screens the height is clamped to the screen plus 50, and the panel loses its
        ' bottom anchor. For example, SCREEN_VER 768 gives Height 818.
        If SCREEN_VER < 850 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Height = SCREEN_VER + 50
        End If

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
        F8.Text = "F8: OK"

        iBS_SetStatusText("Lesen der Benutzervorgaben...")
        Refresh()

        Call L_HOLE_VG()

        Visible = True
        Enabled = False

        ' Seven steps match the seven PerformStep calls in this method, up to the one after
        ' "Tabellen initialisieren".
        Call L_PB_ANZ("EIN", 7)
        UPB.PerformStep()

        iBS_SetStatusText("Lesen der Druckvorlagen...")
        Refresh()

        Call L_HOLE_DV()

        UPB.PerformStep()

        iBS_SetStatusText("Lesen der Projektdaten...")
        Refresh()

        Call L_HOLE_PR()

        UPB.PerformStep()

        iBS_SetStatusText("Lesen der Bauakte...")
        Refresh()

        Call L_HOLE_BA()

        UPB.PerformStep()

        iBS_SetStatusText("Lesen der Textbausteine...")
        Refresh()

        iBS_SetStatusText("Lesen der Projektgewerke...")
        Refresh()

        Call L_HOLE_PG()
        UPB.PerformStep()

        ' Any loader or connection error that set DollarStatus below zero ends startup here,
        ' before the bidder tables are built.
        If DollarStatus < 0 Then
            Close()
            Exit Sub
        End If

        ' dtBI and dtGW are created empty here, after L_HOLE_PG and before L_HOLE_BI.
        dtBI = New DataTable("BIETER")

        dtBI.Columns.Add("DRU", GetType(Boolean))
        dtBI.Columns.Add("BNR", GetType(Integer))
        dtBI.Columns.Add("BEZ", GetType(String))
        dtBI.Columns.Add("GNR", GetType(String))
        dtBI.Columns.Add("MAI", GetType(String))
        dtBI.Columns.Add("BCC", GetType(Boolean))

        dtBI.Clear()

        dtGW = New DataTable("GEWERK")

        dtGW.Columns.Add("GNR", GetType(String))
        dtGW.Columns.Add("BEZ", GetType(String))

        dtGW.Clear()

        iBS_SetStatusText("Lesen der Bieter...")
        Refresh()

        Call L_HOLE_BI()

        UPB.PerformStep()

        ' The Bauakte option is usable only when a Bauakte project exists and PDF output is
        ' selected. Otherwise it is unchecked and disabled.
        If BAUAKTE_PROJEKT = "" Then
            CB_BA.Checked = False
            CB_BA.Enabled = False
        Else
            If CB_PDF.Checked = True Then
                CB_BA.Checked = True
                CB_BA.Enabled = True
            Else
                CB_BA.Checked = False
                CB_BA.Enabled = False
            End If
        End If

        ' F5 stays enabled only for administrators or when LL_MitDesigner is set.
        If AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner = True Then
        Else
            F5.Enabled = False
        End If

        iBS_SetStatusText("Tabellen initialisieren...")
        Refresh()

        UPB.PerformStep()

        Dim CMD As New Odbc.OdbcCommand

        CMD.Parameters.Clear()

        Try
            CMD.Connection = cnnPGMKAIBS

            ' The FIRMA = -1 filter loads the KABPRO column layout together with only the rows
            ' that have that key. The command builder then uses this layout.
            CMD.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = " & -1
            CMD.CommandType = CommandType.Text
            daKABPRO.SelectCommand = CMD

            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

        Catch ex As Exception
            Dim S As New Diagnostics.StackTrace()
            Dim FM As New Fehlermeldung(S, ex)
            Exit Sub

        Finally

        End Try

        Try
            cbKABPRO = New Odbc.OdbcCommandBuilder(daKABPRO)
            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)

        Catch ex As Exception
            Dim S As New Diagnostics.StackTrace()
            Dim FM As New Fehlermeldung(S, ex)
            Exit Sub
        Finally


        End Try

        Dim CMD1 As New Odbc.OdbcCommand

        CMD1.Parameters.Clear()

        Try
            CMD1.Connection = cnnPGMKAIBS

            CMD1.CommandText = "SELECT * FROM KABPRI WHERE FIRMA = " & -1
            CMD1.CommandType = CommandType.Text
            daKABPRI.SelectCommand = CMD1

            dtKABPRI = New DataTable
            daKABPRI.Fill(dtKABPRI)

        Catch ex As Exception

            ' If KABPRI cannot be read, L_KABPRI is called instead of reporting the error. The
            ' command builder is then attempted either way.
            Call L_KABPRI()

        Finally

        End Try

        Try
            cbKABPRI = New Odbc.OdbcCommandBuilder(daKABPRI)
            daKABPRI.InsertCommand = cbKABPRI.GetInsertCommand(True)
            daKABPRI.UpdateCommand = cbKABPRI.GetUpdateCommand(True)
            daKABPRI.DeleteCommand = cbKABPRI.GetDeleteCommand(True)

        Catch ex As Exception
            Dim S As New Diagnostics.StackTrace()
            Dim FM As New Fehlermeldung(S, ex)
            Exit Sub
        Finally


        End Try

        'Drucker

        Dim PrinterQuery As New Printing.PrintDocument

        Dim STD_DRUCKER As String = PrinterQuery.PrinterSettings.PrinterName

        ' STD_DRUCKER is the system default printer, else the first installed one listed.
        For Each Drucker As String In Printing.PrinterSettings.InstalledPrinters
            DD_DRU.Items.Add(Drucker)
            If STD_DRUCKER = "" Then
                STD_DRUCKER = Drucker
            End If
        Next

        DD_DRU.ForeColor = FARBE_ANZ_V
        DD_DRU.BackColor = FARBE_ANZ_H

        ' A printer name already present in the box is kept. Only an empty box falls back to
        ' STD_DRUCKER.
        If DD_DRU.Text = "" Then
            DD_DRU.Text = STD_DRUCKER
        End If

        'Combos

        DD_OGR.ForeColor = FARBE_ANZ_V
        DD_OGR.BackColor = FARBE_ANZ_H

        'Grids

        BIETER.ForeColor = FARBE_ANZ_V
        BIETER.BackColor = FARBE_ANZ_H

        'Controls

        H_DATUM.ForeColor = FARBE_ANZ_V
        H_DATUM.BackColor = FARBE_ANZ_H

        ' The date field starts at today with no time part.
        H_DATUM.Value = DateTime.Today

        AB_DATUM.ForeColor = FARBE_ANZ_V
        AB_DATUM.BackColor = FARBE_ANZ_H

        H_UZEI.ForeColor = FARBE_ANZ_V
        H_UZEI.BackColor = FARBE_ANZ_H

        H_AUSF.ForeColor = FARBE_ANZ_V
        H_AUSF.BackColor = FARBE_ANZ_H

        H_ART.ForeColor = FARBE_ANZ_V
        H_ART.BackColor = FARBE_ANZ_H

        VERGABEART.ForeColor = FARBE_ANZ_V
        VERGABEART.BackColor = FARBE_ANZ_H

        ANLAGEN.ForeColor = FARBE_ANZ_V
        ANLAGEN.BackColor = FARBE_ANZ_H

        KOMMENTAR.ForeColor = FARBE_ANZ_V
        KOMMENTAR.BackColor = FARBE_ANZ_H

        Call L_PB_ANZ("AUS", 0)

        iBS_SetStatusText("Fertig")
        Refresh()

        Cursor = Cursors.Default
        Enabled = True

        ' CB_BLANKO stays enabled only for the user "demo".
        If AppVar.BENUTZER = "demo" Then
        Else
            CB_BLANKO.Enabled = False
        End If

        CB_GW_BIE.Checked = True

        ' While RTF_AKTIV is False, the shared GLOBAL/ALLE settings row is read. Its RTF key set
        ' to "T" switches RTF_AKTIV on; nothing here switches it off.
        If RTF_AKTIV = False Then

            Dim CMD2 As New Odbc.OdbcCommand

            Try

                CMD2.Parameters.Clear()
                CMD2.Connection = cnnPGMKAIBS

                CMD2.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                CMD2.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                CMD2.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                CMD2.CommandType = CommandType.Text
                ' This leaves daKAVOR pointed at the GLOBAL row. L_SETZE_VG sets its own select
                ' command again before saving.
                daKAVOR.SelectCommand = CMD2

                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim VG As String = ""

                If dtKAVOR.Rows.Count > 0 Then

                    VG = dtKAVOR.Rows(0).Item("DRVOR")

                    If iBSStr(GetItemID(VG, "RTF")).Trim = "T" Then
                        RTF_AKTIV = True
                    End If

                End If

            Catch ex As Exception
                ' Errors reading the global row are ignored, and RTF_AKTIV keeps its value. The
                ' Finally block still disposes CMD2.
                Exit Try
            Finally
                If Not CMD2 Is Nothing Then
                    CMD2.Dispose()
                End If

            End Try

        End If

        GWANZ.Focus()

    End Sub

    ''' <summary>
    ''' Applies an 8-point Microsoft Sans Serif font to the form's direct child controls. Bold is
    ''' used when SCHRIST is "Bold" or the menu item is checked, Regular when SCHRIST is "Regular";
    ''' any other value leaves the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then

            For Each Dings As Control In Me.Controls
                Dings.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

        ElseIf tsm_SCHRIST.Checked = True Then

            For Each Dings As Control In Me.Controls
                Dings.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

        Else

            If SCHRIST = "Regular" Then

                For Each Dings As Control In Me.Controls
                    Dings.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                Next

            End If

        End If

    End Sub

End Class
