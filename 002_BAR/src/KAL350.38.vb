' Runs the startup of the KAL350 form through L_START. If variant "350" is blocked, it shows a
' one-button message and closes the form without opening any connection. Otherwise it shrinks the
' window, fills the invoice-kind and quantity-source dropdowns, and calls a fixed chain of
' L_HOLE_* loaders, each announced on the KABPR111 progress display and the status bar, while the
' form stays visible but disabled. It then binds the KASBKR, KABPRO, KABMEK and FIEINMAL adapters
' with generated write commands and reads the booking month. Last, it applies colours and tab
' order, and enables the extra invoice-format checkboxes only for certain company names. Shared
' fields such as DollarStatus, ASKText, FIBUCHMerker, RTF_AKTIV and Länder_KZ carry state between
' these steps and the rest of the class.
Imports Aloaha_ZUGFeRD
Imports System.Drawing.Printing
Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Form Load"

    Public Sub L_START()

        ' Any occurrence of "350" in VerboteneVarianten blocks the program, so none of the loading
        ' in the Else branch runs.
        If VerboteneVarianten.IndexOf("350") >= 0 Then
            ' ASKText is rebuilt from empty so that no keys from an earlier dialog survive.
            ' PutItemID then sets six text lines (T0–T5), six button captions (B0–B5) and the BI
            ' value that ASK reads.
            ASKText = ""
            PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            ' The form closes right after the dialog returns, so the form is never set up in this
            ' case.
            Me.Close()
        Else

            Dim AX As Integer
            Dim WX As Integer


            ' The wait cursor stays on until the end of the routine, or until one of the
            ' adapter-setup error exits restores the default cursor.
            Cursor = Cursors.WaitCursor
            iBS_SetStatusText("")
            Refresh()

            ' Each KABPR111 progress call sits in an empty Try, so a failure of that external
            ' progress display never stops the load. "EIN_" opens it, "STEP" updates its caption,
            ' and "AUS_" closes it near the end.
            Try
                KABPR111.L_PB_KAL("EIN_", 17, "Start 350")
                KABPR111.L_PB_KAL("STEP", 0, "Start 350")
            Catch ex As Exception
            End Try

            ' FIBUCHMerker is reset here, so the wide two-panel layout further down only appears
            ' if it is set again during the loader sequence.
            GB_FIBUCH.Visible = False
            FIBUCHMerker = False

            ' AX and WX keep the designed panel widths. Panel2 collapses to 1 pixel and the form
            ' narrows to 1030. Panel1 is then set back to AX because resizing the form can change
            ' it. Both saved widths are restored when FIBUCHMerker turns the wide layout on.
            AX = Panel1.Width
            WX = Panel2.Width
            Panel2.Width = 1
            Me.Width = 1030
            Panel1.Width = AX

            DRANZ.Hide()

            ' The from/to range labels and fields start hidden, and their values are emptied
            ' below, so no range from an earlier use of the form carries over.
            LB_VON.Visible = False
            LB_BIS.Visible = False

            ST5_VON.Visible = False
            ST4_VON.Visible = False
            ST3_VON.Visible = False
            ST2_VON.Visible = False
            ST1_VON.Visible = False
            POS_VON.Visible = False
            ST5_BIS.Visible = False
            ST4_BIS.Visible = False
            ST3_BIS.Visible = False
            ST2_BIS.Visible = False
            ST1_BIS.Visible = False
            POS_BIS.Visible = False

            ST5_VON.Value = ""
            ST4_VON.Value = ""
            ST3_VON.Value = ""
            ST2_VON.Value = ""
            ST1_VON.Value = ""
            POS_VON.Value = ""
            ST5_BIS.Value = ""
            ST4_BIS.Value = ""
            ST3_BIS.Value = ""
            ST2_BIS.Value = ""
            ST1_BIS.Value = ""
            POS_BIS.Value = ""

            TSB_BVON.BackColor = HeaderFarbe
            TSB_BBIS.BackColor = HeaderFarbe

            KASOUT.START_INI()
            L_SCHRIST()
            PALAB(Me)
            UPB.Width = 552

            UTOOLTIP.Enabled = TOOLTIP_EIN
            UTOOLTIP.InitialDelay = TT_DELAY

            ' A failed open of either connection only sets DollarStatus to -999. Loading
            ' continues, and the later queries on these connections then fail inside their own Try
            ' blocks.
            Try
                cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
                cnnPGMDBIBS.Open()
                cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
                cnnPGMKAIBS.Open()
            Catch ex As Exception
                DollarStatus = -999
            End Try

            Me.Text = Me_Text

            Me.iBS_SetStatusTextWidth(9999)
            iBS_StatusStrip.ForeColor = STATUS_FARBE_V
            iBS_StatusStrip.BackColor = STATUS_FARBE_H

            ' On short screens the form height follows the screen height: for SCREEN_VER = 768 the
            ' form becomes 818 high. Panel1 is anchored left, right and top so it stretches with
            ' the width but not the height.
            If SCREEN_VER < 850 Then
                Panel1.Anchor = AnchorStyles.Top + AnchorStyles.Left + AnchorStyles.Right
                Me.Height = SCREEN_VER + 50
            End If

            F7.ForeColor = F7_FARBE_V
            F7.BackColor = F7_FARBE_H

            F8.ForeColor = F8_FARBE_V
            F8.BackColor = F8_FARBE_H

            Try
                KABPR111.L_PB_KAL("STEP", 0, "Rechnungsarten laden...")
            Catch ex As Exception
            End Try

            ' Each invoice kind is keyed by one letter. Because ValueMember is KEY, DD_ART.Value
            ' yields that letter, and the checks below for "G", "S", "T", "A" and "B" compare
            ' against it.
            Dim T_ART As New DataTable
            T_ART.Clear()
            T_ART.Columns.Clear()
            T_ART.Columns.Add("KEY", GetType(String))
            T_ART.Columns.Add("ART", GetType(String))
            T_ART.Rows.Add("N", "Normalrechnung")
            T_ART.Rows.Add("A", "Abschlagsrechnung")
            T_ART.Rows.Add("S", "Schlussrechnung")
            T_ART.Rows.Add("T", "Teilschlussrechnung")
            T_ART.Rows.Add("B", "Blattrechnung")
            T_ART.Rows.Add("G", "Gutschrift")
            T_ART.Rows.Add("K", "Kostenaufstellung")
            T_ART.Rows.Add("V", "Vorausrechnung")

            DD_ART.DataSource = T_ART
            DD_ART.DisplayMember = "ART"
            DD_ART.ValueMember = "KEY"

            ' The quantity-source keys are listed in the order 3, 8, 2, 9, not in numeric order.
            ' DD_MKZ.Value is later forced to "3" when BLANZ holds more than one row.
            Dim T_MKZ As New DataTable
            T_MKZ.Clear()
            T_MKZ.Columns.Clear()
            T_MKZ.Columns.Add("KEY", GetType(String))
            T_MKZ.Columns.Add("ART", GetType(String))
            T_MKZ.Rows.Add("3", "Mengen aus Mengenermittlung")
            T_MKZ.Rows.Add("8", "Mengen aus Gesamtfaktura/Teilmengenfaktura")
            T_MKZ.Rows.Add("2", "Mengen aus Mengenermittlung [Wenn = 0, dann aus Schnellfaktura]")
            T_MKZ.Rows.Add("9", "Mengen aus LV-Menge")

            DD_MKZ.DataSource = T_MKZ
            DD_MKZ.DisplayMember = "ART"
            DD_MKZ.ValueMember = "KEY"

            Try
                KABPR111.L_PB_KAL("STEP", 0, "Lesen der Benutzervorgaben...")
            Catch ex As Exception
            End Try

            iBS_SetStatusText("Lesen der Benutzervorgaben...")
            Refresh()

            ' The user defaults are read while the form is still hidden. Afterwards the form is
            ' shown but disabled, so progress is visible while input stays blocked until the end
            ' of the routine.
            L_HOLE_VG()

            Me.Visible = True
            Me.Enabled = False

            ' The local bar is started with 13 steps. That matches the PerformStep calls below:
            ' twelve always run, and one more runs when FIBUCHMerker adds L_HOLE_FB.
            L_PB_ANZ("EIN", 13)

            UPB.PerformStep()
            Try
                KABPR111.L_PB_KAL("STEP", 0, "Lesen der Verteilerliste...")
            Catch ex As Exception
            End Try
            iBS_SetStatusText("Lesen der Verteilerliste...")
            Refresh()
            L_HOLE_VT()

            UPB.PerformStep()
            Try
                KABPR111.L_PB_KAL("STEP", 0, "Lesen der Textbausteine...")
            Catch ex As Exception
            End Try

            iBS_SetStatusText("Lesen der Textbausteine...")
            Refresh()

            Try
                KABPR111.L_PB_KAL("STEP", 0, "Lesen der Maskentexte...")
            Catch ex As Exception
            End Try

            iBS_SetStatusText("Lesen der Maskentexte...")
            Refresh()
            L_HOLE_MT()

            UPB.PerformStep()
            Try
                KABPR111.L_PB_KAL("STEP", 0, "Lesen der Druckvorlagen...")
            Catch ex As Exception
            End Try
            iBS_SetStatusText("Lesen der Druckvorlagen...")
            Refresh()
            L_HOLE_DV()

            UPB.PerformStep()
            Application.DoEvents()
            Try
                KABPR111.L_PB_KAL("STEP", 0, "Lesen der Projektdaten...")
            Catch ex As Exception
            End Try
            iBS_SetStatusText("Lesen der Projektdaten...")
            Refresh()
            L_HOLE_PR()

            UPB.PerformStep()
            Try
                ' P13 and P14 are read as keyed values from the DATEN column of the first dtKABPRZ
                ' row; only "T" checks the menu item. If there is no row or the value is missing,
                ' the exception is swallowed and the menu item keeps its current state.
                If GL.GLModule.iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "P13")).Trim = "T" Then
                    TSM_P13.Checked = True
                Else
                    TSM_P13.Checked = False
                End If
            Catch ex As Exception
            End Try
            Try
                If GL.GLModule.iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "P14")).Trim = "T" Then
                    TSM_P14.Checked = True
                Else
                    TSM_P14.Checked = False
                End If
            Catch ex As Exception
            End Try

            L_HOLE_FIBANKEN()

            Try
                KABPR111.L_PB_KAL("STEP", 0, "Lesen der Belegkreise...")
            Catch ex As Exception
            End Try
            iBS_SetStatusText("Lesen der Belegkreise...")
            Refresh()
            L_HOLE_BK()

            UPB.PerformStep()
            Try
                KABPR111.L_PB_KAL("STEP", 0, "Lesen der Bauakte...")
            Catch ex As Exception
            End Try
            iBS_SetStatusText("Lesen der Bauakte...")
            Refresh()
            L_HOLE_BA()

            UPB.PerformStep()
            Try
                KABPR111.L_PB_KAL("STEP", 0, "Lesen der Aufmaßblätter...")
            Catch ex As Exception
            End Try
            iBS_SetStatusText("Lesen der Aufmaßblätter...")
            Refresh()
            L_HOLE_BL()

            UPB.PerformStep()
            Try
                KABPR111.L_PB_KAL("STEP", 0, "Lesen der Kostenträger...")
            Catch ex As Exception
            End Try
            iBS_SetStatusText("Lesen der Kostenträger...")
            Refresh()
            L_HOLE_KT()

            UPB.PerformStep()
            Try
                KABPR111.L_PB_KAL("STEP", 0, "Lesen der Rechnungsdaten...")
            Catch ex As Exception
            End Try
            iBS_SetStatusText("Lesen der Rechnungsdaten...")
            Refresh()
            ' Hole_RN_Merker is cleared immediately before L_HOLE_RN, so that call always starts
            ' from False.
            Hole_RN_Merker = False
            L_HOLE_RN()

            UPB.PerformStep()
            Try
                KABPR111.L_PB_KAL("STEP", 0, "Lesen der Buchungsdaten...")
            Catch ex As Exception
            End Try
            iBS_SetStatusText("Lesen der Buchungsdaten...")
            Refresh()
            L_HOLE_BD()

            UPB.PerformStep()

            ' Wide layout: the form grows from 1030 to 1360, both panels return to their saved
            ' widths, and the extra L_HOLE_FB load takes the thirteenth progress step.
            If FIBUCHMerker Then
                Me.Width = 1360
                Panel1.Width = AX
                Panel2.Width = WX
                L_HOLE_FB()
                UPB.PerformStep()
            End If

            ' CB_BA can only be used when a project file reference (BAUAKTE_PROJEKT) exists and
            ' CB_PDF is checked. In both other cases it is unchecked and locked.
            If BAUAKTE_PROJEKT = "" Then
                CB_BA.Checked = False
                CB_BA.Enabled = False
            Else
                If CB_PDF.Checked Then
                    CB_BA.Checked = True
                    CB_BA.Enabled = True
                Else
                    CB_BA.Checked = False
                    CB_BA.Enabled = False
                End If
            End If
            ' The empty Then branch keeps F5 enabled for administrators or when the designer flag
            ' is set. Everyone else gets F5 disabled.
            If AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner Then Else F5.Enabled = False
            Try
                KABPR111.L_PB_KAL("STEP", 0, "Tabellen initialisieren...")
            Catch ex As Exception
            End Try
            iBS_SetStatusText("Tabellen initialisieren...")
            Refresh()
            UPB.PerformStep()

            ' The WHERE FIRMA = -1 filter fetches the KASBKR columns into dtKASBKR. The
            ' OdbcCommandBuilder in the next block needs this SelectCommand on the adapter to
            ' generate the insert, update and delete statements.
            Dim CMD_BKR As New Odbc.OdbcCommand
            CMD_BKR.Parameters.Clear()

            Try
                With CMD_BKR
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KASBKR WHERE FIRMA = -1"
                    .CommandType = CommandType.Text
                End With

                daKASBKR.SelectCommand = CMD_BKR
                dtKASBKR = New DataTable
                daKASBKR.Fill(dtKASBKR)

            Catch ex As Exception
                ' If the schema read fails, an error report is built from the stack trace and
                ' exception. The bar is stopped, and the form is re-enabled and left. All
                ' remaining setup, including the other adapters, is skipped.
                Dim MF As New Fehlermeldung(New StackTrace, ex)
                L_PB_ANZ("AUS", 0)
                Me.Cursor = Cursors.Default
                Me.Enabled = True
                Exit Sub
            Finally
            End Try

            Try
                cbKASBKR = New Odbc.OdbcCommandBuilder(daKASBKR)
                ' Passing True makes the builder name the command parameters after the table
                ' columns rather than using positional names.
                daKASBKR.InsertCommand = cbKASBKR.GetInsertCommand(True)
                daKASBKR.UpdateCommand = cbKASBKR.GetUpdateCommand(True)
                daKASBKR.DeleteCommand = cbKASBKR.GetDeleteCommand(True)
            Catch ex As Exception
                Dim MF As New Fehlermeldung(New StackTrace, ex)
                L_PB_ANZ("AUS", 0)
                Me.Cursor = Cursors.Default
                Me.Enabled = True
                Exit Sub
            Finally
            End Try

            ' Same schema-only setup for KABPRO: dtKABPRO is replaced by a table filled by this
            ' filter, and the builder derives the write commands.
            Dim CMD_KABPRO As New Odbc.OdbcCommand
            CMD_KABPRO.Parameters.Clear()

            Try
                With CMD_KABPRO
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = -1"
                    .CommandType = CommandType.Text
                End With

                daKABPRO.SelectCommand = CMD_KABPRO
                dtKABPRO = New DataTable
                daKABPRO.Fill(dtKABPRO)

            Catch ex As Exception
                Dim MF As New Fehlermeldung(New StackTrace, ex)
                L_PB_ANZ("AUS", 0)
                Me.Cursor = Cursors.Default
                Me.Enabled = True
                Exit Sub
            Finally
            End Try

            Try
                cbKABPRO = New Odbc.OdbcCommandBuilder(daKABPRO)
                daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
                daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
                daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)
            Catch ex As Exception
                Dim MF As New Fehlermeldung(New StackTrace, ex)
                L_PB_ANZ("AUS", 0)
                Me.Cursor = Cursors.Default
                Me.Enabled = True
                Exit Sub
            Finally
            End Try

            ' Same schema-only setup for KABMEK, with the same early exit on any failure.
            Dim CMD_KABMEK As New Odbc.OdbcCommand
            CMD_KABMEK.Parameters.Clear()

            Try
                With CMD_KABMEK
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = -1"
                    .CommandType = CommandType.Text
                End With

                daKABMEK.SelectCommand = CMD_KABMEK
                dtKABMEK = New DataTable
                daKABMEK.Fill(dtKABMEK)

            Catch ex As Exception
                Dim MF As New Fehlermeldung(New StackTrace, ex)
                L_PB_ANZ("AUS", 0)
                Me.Cursor = Cursors.Default
                Me.Enabled = True
                Exit Sub
            Finally
            End Try

            Try
                cbKABMEK = New Odbc.OdbcCommandBuilder(daKABMEK)
                daKABMEK.InsertCommand = cbKABMEK.GetInsertCommand(True)
                daKABMEK.UpdateCommand = cbKABMEK.GetUpdateCommand(True)
                daKABMEK.DeleteCommand = cbKABMEK.GetDeleteCommand(True)
            Catch ex As Exception
                Dim MF As New Fehlermeldung(New StackTrace, ex)
                L_PB_ANZ("AUS", 0)
                Me.Cursor = Cursors.Default
                Me.Enabled = True
                Exit Sub
            Finally
            End Try

            ' FIEINMAL uses the cnnPGMDBIBS connection. Unlike the three adapters above, failures
            ' here are swallowed and loading continues.
            Dim CMD_FIEIN As New Odbc.OdbcCommand
            CMD_FIEIN.Parameters.Clear()
            Try
                With CMD_FIEIN
                    .Connection = cnnPGMDBIBS
                    .CommandText = "SELECT * FROM FIEINMAL WHERE FIRMA = -1"
                    .CommandType = CommandType.Text
                End With

                daFIEINMAL.SelectCommand = CMD_FIEIN
                dtFIEINMAL = New DataTable
                daFIEINMAL.Fill(dtFIEINMAL)

            Catch ex As Exception
            Finally
            End Try
            Try
                cbFIEINMAL = New Odbc.OdbcCommandBuilder(daFIEINMAL)
                daFIEINMAL.InsertCommand = cbFIEINMAL.GetInsertCommand(True)
                daFIEINMAL.UpdateCommand = cbFIEINMAL.GetUpdateCommand(True)
                daFIEINMAL.DeleteCommand = cbFIEINMAL.GetDeleteCommand(True)
            Catch ex As Exception
            Finally
            End Try

            Try
                KABPR111.L_PB_KAL("STEP", 0, "Sonstige Felder initialisieren...")
            Catch ex As Exception
            End Try


            Dim DruckerSuche As New PrintDocument
            Dim Standard_Drucker As String = DruckerSuche.PrinterSettings.PrinterName
            ' The fallback is the system default printer, else the first installed one. A printer
            ' already in DD_DRU.Text is kept.
            For Each Drucker As String In PrinterSettings.InstalledPrinters
                ' Installed printers are appended to DD_DRU.Items as they are enumerated.
                DD_DRU.Items.Add(Drucker)
                If Standard_Drucker = "" Then Standard_Drucker = Drucker
            Next
            DD_DRU.ForeColor = FARBE_ANZ_V
            DD_DRU.BackColor = FARBE_ANZ_H
            If DD_DRU.Text = "" Then DD_DRU.Text = Standard_Drucker

            'Feldvorbereitung
            H_BNR.Appearance.ForeColor = FARBE_ANZ_V
            ' Every input field below gets the display colours FARBE_ANZ_V/FARBE_ANZ_H. When its
            ' matching TSM_WIF_* menu item is checked, the background is replaced by WIFFarbe.
            H_BNR.Appearance.BackColor = FARBE_ANZ_H
            If TSM_WIF_BNR.Checked Then H_BNR.Appearance.BackColor = WIFFarbe

            DD_ART.Appearance.ForeColor = FARBE_ANZ_V
            DD_ART.Appearance.BackColor = FARBE_ANZ_H
            If TSM_WIF_ART.Checked Then DD_ART.Appearance.BackColor = WIFFarbe

            DD_MKZ.Appearance.ForeColor = FARBE_ANZ_V
            DD_MKZ.Appearance.BackColor = FARBE_ANZ_H
            If TSM_WIF_MKZ.Checked Then DD_MKZ.Appearance.BackColor = WIFFarbe

            H_DATUM.ForeColor = FARBE_ANZ_V
            H_DATUM.BackColor = FARBE_ANZ_H
            ' Both the invoice date and the delivery date start at today's date on every load.
            H_DATUM.Value = Date.Today
            If TSM_WIF_RDA.Checked Then H_DATUM.Appearance.BackColor = WIFFarbe

            H_LDATUM.ForeColor = FARBE_ANZ_V
            H_LDATUM.BackColor = FARBE_ANZ_H
            H_LDATUM.Value = Date.Today
            If TSM_WIF_LDA.Checked Then H_LDATUM.Appearance.BackColor = WIFFarbe

            DD_KTR.Appearance.ForeColor = FARBE_ANZ_V
            DD_KTR.Appearance.BackColor = FARBE_ANZ_H
            If TSM_WIF_KTR.Checked Then DD_KTR.Appearance.BackColor = WIFFarbe

            DD_BKR.Appearance.ForeColor = FARBE_ANZ_V
            DD_BKR.Appearance.BackColor = FARBE_ANZ_H
            If TSM_WIF_BKR.Checked Then DD_BKR.Appearance.BackColor = WIFFarbe

            BUMO.Appearance.ForeColor = FARBE_ANZ_V
            BUMO.Appearance.BackColor = FARBE_ANZ_H
            If TSM_WIF_BUM.Checked Then BUMO.Appearance.BackColor = WIFFarbe


            H_TEXT.Appearance.ForeColor = FARBE_ANZ_V
            H_TEXT.Appearance.BackColor = FARBE_ANZ_H
            If TSM_WIF_UEB.Checked Then H_TEXT.Appearance.BackColor = WIFFarbe

            If TSM_WIF_MBA.Checked Then CB_BA.BackColor = WIFFarbe
            If TSM_WIF_MBA.Checked Then BA_ANZ.Appearance.BackColor = WIFFarbe

            SB_ARNR.ForeColor = FARBE_ANZ_V
            SB_ARNR.BackColor = FARBE_ANZ_H
            SB_ARNR.Height = 25

            SB_NRVON.ForeColor = FARBE_ANZ_V
            SB_NRVON.BackColor = FARBE_ANZ_H
            SB_NRBIS.ForeColor = FARBE_ANZ_V
            SB_NRBIS.BackColor = FARBE_ANZ_H

            SB_VT.ForeColor = FARBE_ANZ_V
            SB_VT.BackColor = FARBE_ANZ_H

            AUF_LO.ForeColor = FARBE_ANZ_V
            AUF_LO.BackColor = FARBE_ANZ_H

            AUF_MA.ForeColor = FARBE_ANZ_V
            AUF_MA.BackColor = FARBE_ANZ_H

            BAUHERR.ForeColor = FARBE_ANZ_V
            BAUHERR.BackColor = FARBE_ANZ_H

            PLANER.ForeColor = FARBE_ANZ_V
            PLANER.BackColor = FARBE_ANZ_H

            H_BLVON.Appearance.ForeColor = FARBE_ANZ_V
            H_BLVON.Appearance.BackColor = FARBE_ANZ_H
            If TSM_WIF_BLV.Checked Then H_BLVON.Appearance.BackColor = WIFFarbe

            H_BLBIS.Appearance.ForeColor = FARBE_ANZ_V
            H_BLBIS.Appearance.BackColor = FARBE_ANZ_H
            If TSM_WIF_BLB.Checked Then H_BLBIS.Appearance.BackColor = WIFFarbe

            H_UZEI.ForeColor = FARBE_ANZ_V
            H_UZEI.BackColor = FARBE_ANZ_H
            If TSM_WIF_UNZ.Checked Then H_UZEI.Appearance.BackColor = WIFFarbe

            'Freie Kommentare
            H_KOM1.ForeColor = FARBE_ANZ_V
            H_KOM1.BackColor = FARBE_ANZ_H
            If TSM_WIF_KO1.Checked Then H_KOM1.Appearance.BackColor = WIFFarbe

            H_KOM2.ForeColor = FARBE_ANZ_V
            H_KOM2.BackColor = FARBE_ANZ_H
            If TSM_WIF_KO2.Checked Then H_KOM2.Appearance.BackColor = WIFFarbe


            'Info Minderung
            BABZUG.ForeColor = FARBE_ANZ_V
            BABZUG.BackColor = FARBE_ANZ_H

            DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
            DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H

            ' The label switches to the credit-note wording only for the DD_ART value present at
            ' load time.
            If DD_ART.Value = "G" Then
                LB_Bruttoabzug.Text = "Gutschrift €"
                LB_Bruttoabzug.ForeColor = Drawing.Color.IndianRed
            End If

            Try
                KABPR111.L_PB_KAL("STEP", 0, "Buchungsmonat holen...")
            Catch ex As Exception
            End Try

            ' The booking month comes from FIFIRMA for one firm number. A TSM_BD_FA_EIN entry that
            ' iBSInt turns into 0 falls back to AppVar.FIRMA; for example, "12" queries firm 12.
            Dim CMD_MON As New Odbc.OdbcCommand

            Try
                With CMD_MON
                    .Parameters.Clear()
                    .Connection = cnnPGMDBIBS
                    .CommandText = "SELECT * FROM FIFIRMA WHERE FIRMA = ?"
                    If GL.GLModule.iBSInt(TSM_BD_FA_EIN.Text) = 0 Then
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                    Else
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GL.GLModule.iBSInt(TSM_BD_FA_EIN.Text)
                    End If
                    .CommandType = CommandType.Text
                End With

                daFIFIRMA.SelectCommand = CMD_MON
                dtFIFIRMA = New DataTable
                daFIFIRMA.Fill(dtFIFIRMA)
                ' No row with booking enabled shows a message naming the firm number and hides
                ' BUMO. No row with booking disabled reaches Rows(0) in the Else branch. That
                ' throws, and the Catch also hides BUMO.
                If dtFIFIRMA.Rows.Count = 0 And TSM_BUCHEN.Checked Then
                    Dim FNR As Integer = 0
                    If GL.GLModule.iBSInt(TSM_BD_FA_EIN.Text) = 0 Then
                        FNR = AppVar.FIRMA
                    Else
                        FNR = GL.GLModule.iBSInt(TSM_BD_FA_EIN.Text)
                    End If
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keinen Satz in der FIFIRMA [=" & FNR & "] für Buchungsmonat gefunden!")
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
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    BUMO.Visible = False
                Else
                    BUMO.Value = GL.GLModule.iBSDate(dtFIFIRMA.Rows(0).Item("BUMO"))
                End If


            Catch ex As Exception
                BUMO.Visible = False
            Finally
                CMD_MON.Dispose()
            End Try
            ' The global TOOLTIP_EIN setting wins. When it is off, the menu item is unchecked and
            ' tooltips are disabled. When it is on, tooltips stay on only while TSM_TT is checked.
            If TOOLTIP_EIN = False Then
                TSM_TT.Checked = False
                UTOOLTIP.Enabled = False
            Else
                If TSM_TT.Checked = False Then
                    UTOOLTIP.Enabled = False
                End If
            End If


            BUMO.Value = GL.GLModule.iBSDate(Date.Today)
            BUMO.Visible = True


            Try
                ' Both progress displays are shut down before the form is re-enabled and focus
                ' moves to H_BNR.
                KABPR111.L_PB_KAL("AUS_", 0, "")
            Catch ex As Exception
            End Try
            L_PB_ANZ("AUS", 0)

            iBS_SetStatusText("Fertig")
            Refresh()
            Me.Cursor = Cursors.Default
            Me.Enabled = True
            H_BNR.Focus()
            ScrollenAktiv = False
            CB_VT_AKTIV.Checked = True
            ' CB_VT_AKTIV starts checked for every user except "xq".
            If AppVar.BENUTZER = "xq" Then CB_VT_AKTIV.Checked = False

            ' Kinds "S" and "T" start with SB_ARNR at 999. Kind "A" with no number starts at 1. A
            ' positive H_ABNR can still override this after the company check.
            If DD_ART.Value = "S" Or DD_ART.Value = "T" Then SB_ARNR.Value = 999
            If DD_ART.Value = "A" And SB_ARNR.Value = 0 Then SB_ARNR.Value = 1

            'TAB-Index
            H_BNR.TabIndex = 0
            DD_ART.TabIndex = 1
            SB_ARNR.TabIndex = 2
            DD_MKZ.TabIndex = 3
            H_DATUM.TabIndex = 4
            H_LDATUM.TabIndex = 5
            H_BLVON.TabIndex = 6
            H_BLBIS.TabIndex = 7
            H_KOM1.TabIndex = 8
            H_UZEI.TabIndex = 9
            H_TEXT.TabIndex = 10
            H_KOM2.TabIndex = 11
            DD_KTR.TabIndex = 12
            CB_LT.TabIndex = 13
            CB_SS.TabIndex = 14
            CB_MRA.TabIndex = 15
            SB_NRVON.TabIndex = 16
            SB_NRBIS.TabIndex = 17
            CB_AEZ.TabIndex = 18
            CB_AOZ.TabIndex = 19
            CB_ANL.TabIndex = 20
            CB_AUF.TabIndex = 21
            AUF_LO.TabIndex = 22
            AUF_MA.TabIndex = 23
            BABZUG.TabIndex = 24
            BUMO.TabIndex = 27
            BAUHERR.TabIndex = 28
            PLANER.TabIndex = 29
            F8.TabIndex = 30
            F7.TabIndex = 31

            ' StartMerker is cleared only on this successful path. The error exits above leave it
            ' unchanged.
            StartMerker = False

            If GL.iBSVariable.GLDLLVar.KundenKuerzel = "TESSARO" Then


            End If

            Dim Vergleich As String = Date.Today.ToString.Substring(6, 4) & Date.Today.ToString.Substring(3, 2) & Date.Today.ToString.Substring(0, 2)

            ' User "xq" skips the whole company check and keeps the invoice-format checkboxes as
            ' they are. For other users, the lowercased company name is tested against a list of
            ' substrings, and the first match jumps to L1.
            If AppVar.BENUTZER = "xq" Then

            Else
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("talberg hochbau") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("ostrak") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("pelmer") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("fendrik") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("kalvo") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("xbq") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("morvin") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("tessaro") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("brolle") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("hallvik") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("sondel") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("quirmann") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("qzt") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("lemkow") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("dravik") >= 0 Then GoTo L1
                ' Two of the listed names also set Länder_KZ to "LU" before jumping.
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("vennal") >= 0 Then Länder_KZ = "LU" : GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("olstrup") >= 0 Then GoTo L1
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("marvelli") >= 0 Then Länder_KZ = "LU" : GoTo L1

                If AppVar.BEZ_FIRMA.ToLower.IndexOf("kvx") >= 0 Then GoTo L1

                ' No listed name matched, so CB_ZUG, CB_XRECHNUNG and CB_UBL are unchecked and
                ' disabled, and CB_UBL is also hidden.
                CB_ZUG.Checked = False : CB_ZUG.Enabled = False
                CB_XRECHNUNG.Checked = False : CB_XRECHNUNG.Enabled = False
                CB_UBL.Checked = False : CB_UBL.Enabled = False
                CB_UBL.Enabled = False : CB_UBL.Visible = False

            End If
L1:
            ' Repeating the two "LU" assignments after L1 ensures that user "xq", who bypasses the
            ' list, still gets Länder_KZ set for those company names.
            If AppVar.BEZ_FIRMA.ToLower.IndexOf("vennal") >= 0 Then Länder_KZ = "LU"
            If AppVar.BEZ_FIRMA.ToLower.IndexOf("marvelli") >= 0 Then Länder_KZ = "LU"
            ' A positive H_ABNR on kind "A" continues the numbering. For example, 4 gives 5, while
            ' 999 stays 999 instead of becoming 1000.
            If H_ABNR > 0 And DD_ART.Value = "A" Then
                If H_ABNR = 999 Then
                    SB_ARNR.Value = 999
                Else
                    SB_ARNR.Value = H_ABNR + 1
                End If
            End If

            ' With more than one row in BLANZ, the quantity source becomes "3", overriding what
            ' the defaults chose.
            If BLANZ.Rows.Count > 1 Then DD_MKZ.Value = "3"

            ' RTF_AKTIV is only ever switched on here, from the DRVOR value of the first KAVOR row
            ' for PROGRAMM "GLOBAL" and BENUTZER "ALLE". If it was already True, the query is
            ' skipped; no row or a non-"T" value leaves it unchanged.
            If Not RTF_AKTIV Then

                Dim CMD_KAVOR As New Odbc.OdbcCommand

                Try
                    With CMD_KAVOR
                        .Parameters.Clear()
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                        .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                        .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                        .CommandType = CommandType.Text
                    End With

                    daKAVOR.SelectCommand = CMD_KAVOR
                    ' Clear removes earlier rows but keeps the columns of dtKAVOR, so Fill only
                    ' adds the current settings.
                    dtKAVOR.Clear()
                    daKAVOR.Fill(dtKAVOR)
                    Dim DRVOR As String = ""
                    If dtKAVOR.Rows.Count > 0 Then
                        DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                        If GL.GLModule.iBSStr(GetItemID(DRVOR, "RTF")).Trim = "T" Then RTF_AKTIV = True

                    End If

                Catch ex As Exception
                Finally
                    CMD_KAVOR.Dispose()
                End Try
            End If
            CB_RNR.Visible = False
            ' The CB_RNR option is only visible when the invoice kind at load is "B".
            If DD_ART.Value = "B" Then CB_RNR.Visible = True


            Try
                ' For one company-name match, ZTANZ takes over the exact position and size of
                ' H_TB, and the text-module controls are hidden. L_HOLE_PR runs again before the
                ' text rows are built.
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("trebon") >= 0 Then
                    ZTANZ.Visible = True
                    ZTANZ.Location = New Point(H_TB.Location.X, H_TB.Location.Y)
                    ZTANZ.Width = H_TB.Width
                    ZTANZ.Height = H_TB.Height
                    IBSLabel1.Visible = False
                    TBNR.Visible = False
                    B_VONBIS.Visible = False
                    B_TB_LOE.Visible = False
                    B_TB_VER.Visible = False
                    B_TB.Visible = False

                    L_HOLE_PR()
                    Dim TMP As New DataTable
                    TMP.Columns.Add("NR", GetType(String))
                    TMP.Columns.Add("TX", GetType(String))
                    ' Texts 1–3 come from the first dtKABPRO row, and texts 4–5 from the
                    ' AD_TEXT4/AD_TEXT5 fields. If dtKABPRO has no row, the exception is swallowed
                    ' and ZTANZ stays visible without a data source.
                    TMP.Rows.Add("1", GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT1")).Trim)
                    TMP.Rows.Add("2", GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT2")).Trim)
                    TMP.Rows.Add("3", GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT3")).Trim)
                    TMP.Rows.Add("4", AD_TEXT4)
                    TMP.Rows.Add("5", AD_TEXT5)

                    ZTANZ.DataSource = TMP


                End If
            Catch ex As Exception
            End Try


        End If
    End Sub

#End Region
End Class
