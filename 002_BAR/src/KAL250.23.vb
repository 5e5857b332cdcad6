' Runs the start-up of form KAL250. It refuses entry when the variant "250" is barred, then opens
' the two ODBC connections and calls the reading routines in a fixed sequence, advancing the
' form's own progress bar UPB and the KABPR111 display after each step. It then prepares data
' adapters for KABPRO, KABPOS (twice), KABKOA and KABGOZ, each with generated insert, update and
' delete commands, fills the printer and offer-type lists, colours the input fields and sets
' defaults. The head text, and for some offer types further fields, follow from the selected offer
' type, and a global preset row can switch RTF mode on.
Imports System.Drawing.Printing

Imports System.Data.Odbc
Imports GL
Imports Infragistics
Imports ibs
Imports Microsoft.VisualBasic

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "------------------------------- Laden der Überschrift für das Formular START"
    ''' <summary>
    ''' Must run after the designer has created the controls, because it reads and sets them. Any
    ''' failure to open a connection closes the form, while a failed KABPOS fill ends the method
    ''' early but leaves the form open.
    ''' </summary>
    Sub L_START()

        ' Access check: when the barred list contains "250", a message box text is built in
        ' ASKText. Every text slot T0 to T5 and button slot B0 to B5 is set explicitly, so only
        ' the first text line and a single "OK" button are non-empty, BI carries the icon marker,
        ' and the form closes before anything is loaded.
        If BAR_Global.VerboteneVarianten.IndexOf("250") >= 0 Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
            GL.UFModule.PutItemID(ASKText, "T1", "")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "!")
            DollarStatus = 0 'MsgBox-Icons
            ASK()
            Me.Close()
            Exit Sub
        End If

        ' Every KABPR111.L_PB_KAL call in this method is wrapped in an empty Try, so a failing
        ' external progress display never stops the form from loading.
        Try
            KABPR111.L_PB_KAL("EIN_", 11, "Start 250")
            KABPR111.L_PB_KAL("STEP", 0, "Start 250")
        Catch ex As Exception

        End Try

        'Start über "L_Hole Tabbezeichnung" erst nach dem Initialisieren, da TabWerte benötigt
        Call START_INI()
        L_SCHRIST()
        PALAB(Me)
        Me.Cursor = Cursors.WaitCursor

        OZANZ.Hide() 'Versteckt das ganze Kram der OZs

        LetztesProgramm = "KAL250" 'Letzte Programmnummer merken, um zu wissen, was das zu entsperrende Programm war (bie Entsperrung eines Satzes)
        ' The text-position box in the tool strip takes the global header colour.
        DirectCast(Me.tst_Textposition, ToolStripControlHost).BackColor = BAR_Global.HeaderFarbe

        iBS_SetStatusText("")
        Me.Refresh()

        ' UPB gets a fixed width regardless of the form size.
        UPB.Width = 495

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY


        ' If either connection fails to open, DollarStatus is set to -999, the error is reported
        ' and the form closes without loading.
        Try
            ' Both connections are opened before any reading step; every adapter filled further
            ' down uses cnnPGMKAIBS.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999  'MsgBox-Icons
            Dim mySt As New System.Diagnostics.StackTrace
            Dim myFM As New GL.Fehlermeldung(mySt, ex, False, "")
            Try
                ' Switches the external progress display off so it does not stay visible after the
                ' form closes.
                KABPR111.L_PB_KAL("AUS_", 0, "")
            Catch ex2 As Exception
            End Try
            Me.Cursor = Cursors.Default
            Me.Close()
            Exit Sub
        End Try

        Me.Text = Me_Text
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        ' Only on a short screen: the form height becomes the screen height plus 50 (for example
        ' 768 gives 818), and Panel1 is anchored left, top and right so it stretches with the
        ' form's width. The anchor flags are distinct bits, so adding them is the same as
        ' combining them with Or.
        If SCREEN_VER < 850 Then
            Panel1.Anchor = AnchorStyles.Left + AnchorStyles.Top + AnchorStyles.Right
            Me.Height = SCREEN_VER + 50
        End If

        F7.ForeColor = F7_FARBE_V : F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V : F8.BackColor = F8_FARBE_H

        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V : DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("Lesen der Benutzervorgaben...") : Me.Refresh()
        Try
            KABPR111.L_PB_KAL("STEP", 0, "Lesen der Benutzervorgaben...")
        Catch ex As Exception
        End Try

        ' Presets are read first, and the form's own progress bar is switched on with 11 only
        ' afterwards, the same value the external display was started with.
        L_HOLE_VG() 'Lesen der Benutzervorgaben

        L_PB_ANZ("EIN", 11) : UPB.PerformStep()

        iBS_SetStatusText("Lesen der Stammgewerke...") : Me.Refresh()
        L_HOLE_GW() 'Lesen der Stammgewerke
        UPB.PerformStep()

        iBS_SetStatusText("Lesen der Projektkostenarten...") : Me.Refresh()
        Try
            KABPR111.L_PB_KAL("STEP", 0, "Lesen der Projektkostenarten...")
        Catch ex As Exception
        End Try
        L_HOLE_KA() 'Lesen der Projektkostenarten
        UPB.PerformStep()

        iBS_SetStatusText("Lesen der Druckvorlagen...") : Me.Refresh()
        Try
            KABPR111.L_PB_KAL("STEP", 0, "Lesen der Druckvorlagen...")
        Catch ex As Exception
        End Try
        L_HOLE_DV() 'Lesen der Druckvorlagen
        UPB.PerformStep()

        iBS_SetStatusText("Lesen der Projektdaten...") : Me.Refresh()
        Try
            KABPR111.L_PB_KAL("STEP", 0, "Lesen der Projektdaten...")
        Catch ex As Exception
        End Try
        L_HOLE_PR() 'Lesen der Projektdaten (KABPRO)
        UPB.PerformStep()

        iBS_SetStatusText("Lesen der Bauakte...") : Me.Refresh()
        Try
            KABPR111.L_PB_KAL("STEP", 0, "Lesen der Bauakte...")
        Catch ex As Exception
        End Try
        L_HOLE_BA() '2014-05-07: neu eingebracht
        UPB.PerformStep()

        iBS_SetStatusText("Lesen der Projekttexte...") : Me.Refresh()
        Try
            KABPR111.L_PB_KAL("STEP", 0, "Lesen der Projekttexte...")
        Catch ex As Exception
        End Try
        L_HOLE_PT() 'Lesen der Projekttexte
        UPB.PerformStep()

        iBS_SetStatusText("Lesen der Anfangs- und Endetexte...") : Me.Refresh()
        Try
            KABPR111.L_PB_KAL("STEP", 0, "Lesen der Anfangs- und Endetexte...")
        Catch ex As Exception
        End Try
        L_HOLE_AE() 'Lesen der Anfangs- und Endetexte
        UPB.PerformStep()
        Try
            KABPR111.L_PB_KAL("STEP", 0, "Lesen der allgemeinen Anfangs- und Endetexte...")
        Catch ex As Exception
        End Try
        ' This step has its own external status text but no PerformStep of UPB, and the status
        ' line still shows the text of the previous step.
        L_HOLE_ATX() 'Lesen der DB mit allgemeinen Anfangs- und Endetexten

        iBS_SetStatusText("Lesen der Textbausteine 2...") : Me.Refresh()
        Try
            KABPR111.L_PB_KAL("STEP", 0, "Lesen der Textbausteine 2...")
        Catch ex As Exception
        End Try

        iBS_SetStatusText("Einlesen der Positionen...") : Me.Refresh()
        Try
            KABPR111.L_PB_KAL("STEP", 0, "Lesen der Positionen...")
        Catch ex As Exception
        End Try
        L_HOLE_OZ()
        UPB.PerformStep()


        ' Offer types for DD_ART: KEY holds the one-letter value, ART the displayed name. The same
        ' letters select the head text further down, so a key added here also needs a branch
        ' there.
        Dim DT As New DataTable
        DT.Clear()
        DT.Columns.Clear()
        DT.Columns.Add("KEY", GetType(System.String))
        DT.Columns.Add("ART", GetType(System.String))
        DT.Rows.Add("F", "Externes Angebot")
        DT.Rows.Add("E", "Firmeninternes Angebot")
        DT.Rows.Add("N", "Nachtragsangebot")
        DT.Rows.Add("B", "Bietergemeinschaft")
        DT.Rows.Add("A", "Preisanfrage/Ausschreibung")
        DT.Rows.Add("M", "Nebenangebot")
        DT.Rows.Add("P", "Pauschalangebot")
        DT.Rows.Add("G", "Auftragsbestätigung")

        DD_ART.DataSource = DT
        DD_ART.DisplayMember = "ART"
        DD_ART.ValueMember = "KEY"

        ' The building-file box is usable only when BAUAKTE_PROJEKT is not empty and PDF output is
        ' checked. In that case it is also checked, otherwise it is unchecked and disabled.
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

        ' The empty Then branch leaves F5 as it is for administrators or when LL_MitDesigner is
        ' set; for everyone else F5 is disabled.
        If AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner Then Else F5.Enabled = False

        iBS_SetStatusText("Initialisierungsphase...") : Me.Refresh()

        Try
            KABPR111.L_PB_KAL("STEP", 0, "TabellenInitialisierungsphase...")
        Catch ex As Exception
        End Try
        UPB.PerformStep()

        '----------------------------------------------- Füllen KABPRO
        Dim cmdKABPRO As New OdbcCommand
        ' Each of the following blocks fills its table only with rows whose FIRMA is -1, which
        ' gives the table its columns. The adapter's SelectCommand must be set before the
        ' OdbcCommandBuilder is created, because the builder derives insert, update and delete
        ' from that select. Passing True makes the generated parameters use the column names.
        cmdKABPRO.Parameters.Clear()
        Try
            With cmdKABPRO
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABPRO.SelectCommand = cmdKABPRO
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
        Catch ex As Exception
            Dim mySt As New System.Diagnostics.StackTrace
            Dim myFM As New GL.Fehlermeldung(mySt, ex, False, "")
        Finally
        End Try
        ' If the fill above failed, building the commands usually fails as well, and each error is
        ' reported on its own.
        Try
            cbKABPRO = New OdbcCommandBuilder(daKABPRO)
            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)
        Catch ex As Exception
            Dim mySt As New System.Diagnostics.StackTrace
            Dim myFM As New GL.Fehlermeldung(mySt, ex, False, "")
        Finally

        End Try

        '----------------------------------------------- Füllen KABPOS
        Dim cmdKABPOS As New OdbcCommand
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
            Dim mySt As New System.Diagnostics.StackTrace
            Dim myFM As New GL.Fehlermeldung(mySt, ex, False, "")
            L_PB_ANZ("AUS", 0)
            Try
                KABPR111.L_PB_KAL("AUS_", 0, "")
            Catch ex2 As Exception
            End Try
            Me.Cursor = Cursors.Default
            Exit Sub
        Finally
        End Try
        Try
            cbKABPOS = New OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim mySt As New System.Diagnostics.StackTrace
            Dim myFM As New GL.Fehlermeldung(mySt, ex, False, "")
        Finally

        End Try
        '----------------------------------------------- Füllen KABPOS (2. und 3. Satz)
        Dim cmdKABPO1 As New OdbcCommand
        ' A second adapter and table over KABPOS, so rows held in dtKABPO1 are written through
        ' their own commands, independent of dtKABPOS. A failing fill here shows no message.
        cmdKABPO1.Parameters.Clear()
        Try
            With cmdKABPO1
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABPO1.SelectCommand = cmdKABPO1
            dtKABPO1 = New DataTable
            daKABPO1.Fill(dtKABPO1)
        Catch ex As Exception
        Finally
        End Try
        Try
            cbKABPO1 = New OdbcCommandBuilder(daKABPO1)
            daKABPO1.InsertCommand = cbKABPO1.GetInsertCommand(True)
            daKABPO1.UpdateCommand = cbKABPO1.GetUpdateCommand(True)
            daKABPO1.DeleteCommand = cbKABPO1.GetDeleteCommand(True)
        Catch ex As Exception
            Dim mySt As New System.Diagnostics.StackTrace
            Dim myFM As New GL.Fehlermeldung(mySt, ex, False, "")
        Finally

        End Try

        '----------------------------------------------- Füllen KABKOA
        Dim cmdKABKOA As New OdbcCommand
        cmdKABKOA.Parameters.Clear()
        Try
            With cmdKABKOA
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABKOA.SelectCommand = cmdKABKOA
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            Dim mySt As New System.Diagnostics.StackTrace
            Dim myFM As New GL.Fehlermeldung(mySt, ex, False, "")
        Finally
        End Try
        Try
            cbKABKOA = New OdbcCommandBuilder(daKABKOA)
            daKABKOA.InsertCommand = cbKABKOA.GetInsertCommand(True)
            daKABKOA.UpdateCommand = cbKABKOA.GetUpdateCommand(True)
            daKABKOA.DeleteCommand = cbKABKOA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim mySt As New System.Diagnostics.StackTrace
            Dim myFM As New GL.Fehlermeldung(mySt, ex, False, "")
        Finally

        End Try
        '----------------------------------------------- Füllen KABGOZ
        Dim cmdKABGOZ As New OdbcCommand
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
            Dim mySt As New System.Diagnostics.StackTrace
            Dim myFM As New GL.Fehlermeldung(mySt, ex, False, "")
        Finally
        End Try
        Try
            cbKABGOZ = New OdbcCommandBuilder(daKABGOZ)
            daKABGOZ.InsertCommand = cbKABGOZ.GetInsertCommand(True)
            daKABGOZ.UpdateCommand = cbKABGOZ.GetUpdateCommand(True)
            daKABGOZ.DeleteCommand = cbKABGOZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim mySt As New System.Diagnostics.StackTrace
            Dim myFM As New GL.Fehlermeldung(mySt, ex, False, "")
        Finally

        End Try

        '______________________ Drucker
        Dim Drucker As New PrintDocument()
        Dim PrinterName As String
        Dim ErsterPrinter As String = Drucker.PrinterSettings.PrinterName
        ' If no printer is preselected, the system default printer, else the first installed one, is
        ' taken; with none installed the field stays empty.
        For Each PrinterName In PrinterSettings.InstalledPrinters
            DD_DRU.Items.Add(PrinterName)
            If ErsterPrinter = "" Then ErsterPrinter = PrinterName
        Next
        DD_DRU.ForeColor = FARBE_ANZ_V
        DD_DRU.BackColor = FARBE_ANZ_H
        ' The printer is only filled in when the box has no text yet, so a printer name already
        ' present is kept.
        If DD_DRU.Text = "" Then DD_DRU.Text = ErsterPrinter



        ' The display colours are set first, and an active tsm_WIF_ menu item then overrides the
        ' background with WIFFarbe, so the check on each field must come after its colour line.
        ' CB_LT and CB_BA take the colour directly rather than through Appearance.
        DD_ART.Appearance.ForeColor = FARBE_ANZ_V : DD_ART.Appearance.BackColor = FARBE_ANZ_H


        If tsm_WIF_ART.Checked Then DD_ART.Appearance.BackColor = BAR_Global.WIFFarbe
        If tsm_WIF_MIL.Checked Then CB_LT.BackColor = BAR_Global.WIFFarbe
        If tsm_WIF_MBA.Checked Then CB_BA.BackColor = BAR_Global.WIFFarbe
        If tsm_WIF_MBA.Checked Then BA_ANZ.Appearance.BackColor = BAR_Global.WIFFarbe


        PAUSU.Appearance.ForeColor = FARBE_ANZ_V : PAUSU.Appearance.BackColor = FARBE_ANZ_H
        If tsm_WIF_PAU.Checked Then PAUSU.Appearance.BackColor = BAR_Global.WIFFarbe

        H_TEXT.Appearance.ForeColor = FARBE_ANZ_V : H_TEXT.Appearance.BackColor = FARBE_ANZ_H

        SB_NRVON.ForeColor = FARBE_ANZ_V : SB_NRVON.BackColor = FARBE_ANZ_H
        SB_NRBIS.ForeColor = FARBE_ANZ_V : SB_NRBIS.BackColor = FARBE_ANZ_H

        BAUHERR.ForeColor = FARBE_ANZ_V : BAUHERR.BackColor = FARBE_ANZ_H
        PLANER.ForeColor = FARBE_ANZ_V : PLANER.BackColor = FARBE_ANZ_H
        BIETER.ForeColor = FARBE_ANZ_V : BIETER.BackColor = FARBE_ANZ_H

        H_DATUM.ForeColor = FARBE_ANZ_V : H_DATUM.BackColor = FARBE_ANZ_H
        ' Date and page start fresh on every opening: today and page "1".
        H_DATUM.Value = DateTime.Today
        If tsm_WIF_DAT.Checked Then H_DATUM.Appearance.BackColor = BAR_Global.WIFFarbe

        H_FAK.ForeColor = FARBE_ANZ_V : H_FAK.BackColor = FARBE_ANZ_H
        If tsm_WIF_FAK.Checked Then H_FAK.Appearance.BackColor = BAR_Global.WIFFarbe

        H_UZEI1.ForeColor = FARBE_ANZ_V : H_UZEI1.BackColor = FARBE_ANZ_H
        If tsm_WIF_UNZ.Checked Then H_UZEI1.Appearance.BackColor = BAR_Global.WIFFarbe

        H_SEITE.Value = "1"
        H_SEITE.ForeColor = FARBE_ANZ_V : H_SEITE.BackColor = FARBE_ANZ_H
        If tsm_WIF_SEI.Checked Then H_SEITE.Appearance.BackColor = BAR_Global.WIFFarbe

        ' Inverts the box so that PerformClick, which inverts it again, restores the original
        ' state and runs its click handling once. Checked True becomes False here and True again
        ' after the click.
        If CB_ABSEITE.Checked = True Then
            CB_ABSEITE.Checked = False 'Damit der nachfolgende Klick den Checked-Zustand ändert
        Else
            CB_ABSEITE.Checked = True
        End If
        CB_ABSEITE.PerformClick()

        ' Both progress displays are switched off before the form is released for input.
        L_PB_ANZ("AUS", 0)
        Try
            KABPR111.L_PB_KAL("AUS_", 0, "")
        Catch ex As Exception
        End Try
        iBS_SetStatusText("Fertig") : Me.Refresh()
        Me.Cursor = Cursors.Default
        Me.Enabled = True


        ' The head text comes from the ListeHtext entry "TEXT_" plus the selected key, for example
        ' "N" reads TEXT_N. Any value outside the eight keys leaves H_TEXT unchanged.
        If DD_ART.Value = "F" Then
            H_TEXT.Value = iBSStr(GL.UFModule.GetItemID(ListeHtext, "TEXT_F")).Trim
        ElseIf DD_ART.Value = "E" Then
            H_TEXT.Value = iBSStr(GL.UFModule.GetItemID(ListeHtext, "TEXT_E")).Trim
        ElseIf DD_ART.Value = "N" Then
            H_TEXT.Value = iBSStr(GL.UFModule.GetItemID(ListeHtext, "TEXT_N")).Trim
            ' Only a Nachtragsangebot uses the number range, which is enabled and reset to 0 to 0.
            SB_NRVON.Enabled = True
            SB_NRBIS.Enabled = True
            SB_NRVON.Value = 0
            SB_NRBIS.Value = 0
        ElseIf DD_ART.Value = "M" Then
            H_TEXT.Value = iBSStr(GL.UFModule.GetItemID(ListeHtext, "TEXT_M")).Trim
        ElseIf DD_ART.Value = "B" Then
            H_TEXT.Value = iBSStr(GL.UFModule.GetItemID(ListeHtext, "TEXT_B")).Trim
        ElseIf DD_ART.Value = "P" Then
            H_TEXT.Value = iBSStr(GL.UFModule.GetItemID(ListeHtext, "TEXT_P")).Trim
        ElseIf DD_ART.Value = "G" Then
            H_TEXT.Value = iBSStr(GL.UFModule.GetItemID(ListeHtext, "TEXT_G")).Trim
            ' In VB a string compared with Nothing equals it when empty, so a missing or blank
            ' DRUCKVORLAGE_G keeps the current print template.
            If iBSStr(GL.UFModule.GetItemID(ListeHtext, "DRUCKVORLAGE_G")).Trim = Nothing Then Else DD_DV.Value = iBSStr(GL.UFModule.GetItemID(ListeHtext, "DRUCKVORLAGE_G")).Trim
        ElseIf DD_ART.Value = "A" Then
            H_TEXT.Value = iBSStr(GL.UFModule.GetItemID(ListeHtext, "TEXT_A")).Trim
        End If

        CB_STUSU.Checked = True

        DD_ART.Focus()

        '-------------------------------------- RTF
        If RTF_AKTIV = False Then
            Dim Rich_cmd As New OdbcCommand
            Try
                Rich_cmd.Parameters.Clear()
                Rich_cmd.Connection = cnnPGMKAIBS
                Rich_cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                Rich_cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                Rich_cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                Rich_cmd.CommandType = CommandType.Text
                daKAVOR.SelectCommand = Rich_cmd
                ' dtKAVOR is cleared first; otherwise Fill would add to rows from an earlier read,
                ' and Rows(0) could be an old row.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim Drucker_RTF As String = ""
                If dtKAVOR.Rows.Count > 0 Then
                    Drucker_RTF = dtKAVOR.Rows(0).Item("DRVOR")
                    ' Only the first matching row counts. Its DRVOR field is a keyed list, and an
                    ' entry "RTF" equal to "T" switches RTF mode on. Any read error leaves
                    ' RTF_AKTIV as it was.
                    If iBSStr(GL.UFModule.GetItemID(Drucker_RTF, "RTF")).Trim = "T" Then RTF_AKTIV = True
                End If
            Catch ex As Exception
            Finally
                If Not Rich_cmd Is Nothing Then
                    Rich_cmd.Dispose()
                End If
            End Try
        End If
        ' The menu item tsm_EP_KALK always starts unchecked.
        tsm_EP_KALK.Checked = False
    End Sub
#End Region

End Class
