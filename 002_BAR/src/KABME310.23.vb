' Opens the KABME310 measurement-sheet form and restores its working state. L_START runs once per
' opening. It first blocks users whose forbidden-variant list contains "310". It then opens both
' ODBC connections and loads settings, project, cost units, sheets, sheet positions and the
' position tree in a fixed order, each step showing a status message. After the sign-in,
' sheet-loading and tree-loading steps, a negative DollarStatus closes the form. The remaining
' steps set up panels, tab order and the RTF flag, then reselect the last sheet. L_SCHRIST applies
' the font choice before the rest of the layout is built.
Option Explicit On

Imports System.Data.Odbc
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_START()
        Dim LongTimeString As String

        LongTimeString = Date.Today.ToString.Substring(6, 4) &
            Date.Today.ToString.Substring(3, 2) &
            Date.Today.ToString.Substring(0, 2)

        ' IndexOf matches "310" anywhere in the string. Any list containing those characters, even
        ' inside a longer token, shows the no-access dialog and closes the form before any
        ' connection is opened.
        If BAR_Global.VerboteneVarianten.IndexOf("310") >= 0 Then
            BAR_Global.ASKText = ""
            ' ASKText is rebuilt from empty as keyed items. Lines T0–T5 hold the message text and
            ' B0–B5 hold button captions, so only the single OK button carries a caption.
            PutItemID(BAR_Global.ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            ASK()
            Me.Close()
            Exit Sub
        End If

        iBS_SetStatusText("")
        Me.Refresh()
        ' Status messages are each followed by Me.Refresh so the status strip repaints before the
        ' next blocking load call.
        KASOUT.START_INI()

        Call L_SCHRIST()

        Call PALAB(Me)

        StartMerker = True

        LetztesProgramm = "KABME310"

        Position_Von = ""
        Position_Bis = ""

        tsb_ADR.BackColor = HeaderFarbe
        B_BSU_PDF.BackColor = Color.Honeydew

        Panel1.Hide()

        UPB.Hide()
        UPB.Width = 250

        CB_FH.Visible = False
        PIBOX_NEU.Visible = False
        PIBOX_ANZ.Visible = False
        PIBOX_LOE.Visible = False

        CB_FH.Width = 120

        ' CB_FOWI and CB_OFF are placed 160 pixels apart, starting from CB_FH. The small-screen
        ' branch below only narrows the widths, so these gaps stay at 160.
        CB_FOWI.Location = New Point(CB_FH.Location.X + 160, CB_FH.Location.Y)
        CB_FOWI.Width = 160

        CB_OFF.Location = New Point(CB_FOWI.Location.X + 160, CB_FOWI.Location.Y)
        CB_OFF.Width = 160

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            ' A failed Open only records -999 here. Loading continues, and the form closes at the
            ' first DollarStatus < 0 check if the status is still negative then.
            DollarStatus = -999
        End Try

        OZANZ.Hide()
        BPANZ.Hide()
        ADANZ.Hide()
        DRANZ.Hide()
        BSANZ.Hide()
        PIBOX.Hide()

        PIBOX.Dock = DockStyle.Fill

        GB_DA11.Hide()
        GB_FAK.Hide()

        Me.Text = Me_Text
        Me.AutoScroll = True

        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' For example, SCREEN_VER 768 gives a form height of 718, and CB_FH and CB_FOWI shrink to
        ' 50 pixels wide.
        If SCREEN_VER < 1024 Then
            Me.Height = SCREEN_VER - 50
            CB_FH.Width = 50
            CB_FOWI.Width = 50
        End If

        iBS_SetStatusText("L_PB_ANZ")
        Me.Refresh()
        L_PB_ANZ("AUS", 0)

        iBS_SetStatusText("Lesen der Benutzervorgaben...")
        Me.Refresh()
        Call L_HOLE_VG()

        Call L_HOLE_VG_KAL350()

        iBS_SetStatusText("L_HOLE_MT")
        Me.Refresh()

        Call L_HOLE_MT()

        B_ADRESSE.Text = LB_Adresse

        iBS_SetStatusText("Lesen der Projektdaten...")
        Me.Refresh()
        Call L_HOLE_PR()

        iBS_SetStatusText("Lesen der Kostenträger...")
        Me.Refresh()
        Call L_HOLE_KT()

        L_ANMELDEN()

        ' L_ANMELDEN runs after the settings, project and cost-unit reads, so a negative status
        ' from it or from an earlier step closes the form here.
        If DollarStatus < 0 Then
            Me.Close()
            Exit Sub
        End If

        iBS_SetStatusText("Lesen der Aufmaßblätter...")
        Me.Refresh()
        Call L_HOLE_BL()

        If DollarStatus < 0 Then
            Me.Close()
            Exit Sub
        End If

        L_HOLE_RB()

        ' Der erste Blattwert wird angezeigt im "BLATT"
        '---------------------------------------------
        Dim i As Integer

        ' Only the first grid row is selected and activated, and its trimmed BNR becomes the BLATT
        ' value. With no rows, BLATT keeps its previous value.
        i = 0
        For Each Zeile As UltraGridRow In BLANZ.Rows
            If i = 0 Then
                Zeile.Selected = True
                Zeile.Activated = True
                BLATT.Value = iBSStr(Zeile.Cells("BNR").Value).Trim
            Else
                Zeile.Selected = False
                Zeile.Activated = False
            End If
            i = i + 1
        Next Zeile

        iBS_SetStatusText("Lesen der Aufmaßblattpositionen...")
        Me.Refresh()

        Call L_HOLE_BP()


        L_ADR_HOCH()
        L_ADR_NORM()
        ' L_ADR_PLUS is skipped when dtKABMED is empty. L_ADR_HOCH and L_ADR_NORM always run in
        ' that order first.
        If dtKABMED.Rows.Count > 0 Then
            L_ADR_PLUS()
        End If

        OZANZ.Dock = DockStyle.Fill
        MEANZ.Dock = DockStyle.Fill


        BLANZ.Dock = DockStyle.Fill
        BPANZ.Dock = DockStyle.Fill
        ADANZ.Dock = DockStyle.Fill
        BSANZ.Dock = DockStyle.Fill

        KURZ.Dock = DockStyle.Fill
        LANG.Dock = DockStyle.Fill
        RTF_LANG.Dock = DockStyle.Fill

        RBANZ.Visible = False
        RBANZ.Dock = DockStyle.Fill

        Call L_SCHALTEN()
        Call L_KAB_INI()

        F3.Text = "F3: " & tst_Blatt.Text

        Call L_EIN_INI()

        ' Panel: Eingabe (hat erst jetzt die richtige Höhe)
        Panel1.Show()

        ' P_TREE is cleared before L_OZ_TREE runs, so the tree build sees the tsm_POLI choice.
        If tsm_POLI.Checked Then
            P_TREE = False
        End If

        iBS_SetStatusText("Einlesen der Positionen aktiv...")
        Me.Refresh()
        Call L_OZ_TREE()

        If DollarStatus < 0 Then
            Me.Close()
            Exit Sub
        End If

        BLANZ.Show()
        BPANZ.Show()

        ' Each header button H_ST1–H_ST5 is disabled when its level count G_OZST1–G_OZST5 is zero.
        If G_OZST5 = 0 Then
            H_ST5.Enabled = False
        End If

        If G_OZST4 = 0 Then
            H_ST4.Enabled = False
        End If

        If G_OZST3 = 0 Then
            H_ST3.Enabled = False
        End If

        If G_OZST2 = 0 Then
            H_ST2.Enabled = False
        End If

        If G_OZST1 = 0 Then
            H_ST1.Enabled = False
        End If

        ' Only the first checked menu item in this priority order triggers its button. If
        ' tsm_BLATT and tsm_TERM are both checked, only B_BLATT is clicked.
        If tsm_BLATT.Checked Then
            Call B_BLATT.PerformClick()
        ElseIf tsm_KZ.Checked Then
            Call B_KZ.PerformClick()
        ElseIf tsm_KOM_9.Checked Then
            Call B_KOM_9.PerformClick()
        ElseIf tsm_FAKTOR.Checked Then
            Call B_FAKTOR.PerformClick()
        ElseIf tsm_TERM.Checked Then
            Call B_TERM.PerformClick()
        End If

        If tsm_GRAFIK.Checked Then
            PIBOX_NEU.Visible = True
            PIBOX_ANZ.Visible = True
            PIBOX_LOE.Visible = True
        Else
            PIBOX_NEU.Visible = False
            PIBOX_ANZ.Visible = False
            PIBOX_LOE.Visible = False
        End If

        iBS_SetStatusText("...")
        Me.Refresh()

        dtKOM = New DataTable()
        dtKOM.Columns.Add("KOM", GetType(String))

        ' Row 0 of dtKABPRO must exist here. With AUTOBLATT set, the method stops after the hint
        ' dialog and focusing OZANZ. That skips restoring the last position, the tab order, the
        ' RTF lookup and the last-sheet restore.
        If iBSBool(dtKABPRO.Rows(0)("AUTOBLATT")) Then
            MEANZ.Hide()
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Die automatische Blattnummerermittlung ist aktiviert.")
            PutItemID(BAR_Global.ASKText, "T1", "Wählen Sie jetzt bitte die zu bearbeitende Position.")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            ASK()

            OZANZ.Focus()

            Me.StartMerker = False
            Exit Sub
        End If


        ' With no stored last position, LEPO is shown. Otherwise the stored position replaces
        ' LEPO, and the OZANZ rows are walked until L_HOLE_OZ returns True for one.
        If OZZuLetzt = "" Then
            OZAktuell = LEPO
            Call L_ANZ_OZ()
        Else
            OZAktuell = OZZuLetzt
            LEPO = OZAktuell

            Call L_ANZ_OZ()
            For Each Zeile As UltraGridRow In OZANZ.Rows
                If L_HOLE_OZ(Zeile) Then
                    Exit For
                End If
            Next
        End If

        If BLATT.Value = "" Or NochKeinBLATT = True Then
            BLATT.Focus()
        Else
            BLATT.Focus()
        End If

        ' With tsm_RF_REB, tab indices 20–26 run BLATT, KZ, KOM_9, FAKTOR, FNR, TERM, ADRESSE.
        ' Without it, 20–25 run BLATT, KOM_9, FAKTOR, KZ, TERM, ADRESSE, and FNR is left
        ' unchanged.
        If tsm_RF_REB.Checked Then
            BLATT.TabStop = True
            BLATT.TabIndex = 20

            KZ.TabStop = True
            KZ.TabIndex = 21

            KOM_9.TabStop = True
            KOM_9.TabIndex = 22

            FAKTOR.TabStop = True
            FAKTOR.TabIndex = 23

            FNR.TabStop = True
            FNR.TabIndex = 24

            TERM.TabStop = True
            TERM.TabIndex = 25

            ADRESSE.TabStop = True
            ADRESSE.TabIndex = 26

        Else
            BLATT.TabStop = True
            BLATT.TabIndex = 20

            KOM_9.TabStop = True
            KOM_9.TabIndex = 21

            FAKTOR.TabStop = True
            FAKTOR.TabIndex = 22

            KZ.TabStop = True
            KZ.TabIndex = 23

            TERM.TabStop = True
            TERM.TabIndex = 24

            ADRESSE.TabStop = True
            ADRESSE.TabIndex = 25

        End If

        ' StartMerker was set True before layout began. It is reset here and on the AUTOBLATT
        ' exit, but not on the exits that close the form.
        Me.StartMerker = False

        If tsm_ANZ_LT.Checked = True Then
            Call L_KABAL220()
            Try
                ' Failures in the KABAL220 display are swallowed so startup continues.
                X_KABAL220.KABAL220_ANZ()
            Catch ex As Exception

            End Try
        End If

        ' The global KAVOR row (PROGRAMM "GLOBAL", BENUTZER "ALLE") can only switch RTF_AKTIV on.
        ' When DRVOR's RTF item trims to "T", the flag is set. Empty results and exceptions leave
        ' it as it was, and the command is disposed in Finally either way.
        If Not RTF_AKTIV Then

            Dim cmdDb As OdbcCommand = New OdbcCommand

            Try
                cmdDb.Parameters.Clear()
                cmdDb.Connection = cnnPGMKAIBS
                cmdDb.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdDb.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                cmdDb.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

                cmdDb.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdDb

                dtKAVOR.Clear()

                daKAVOR.Fill(dtKAVOR)

                Dim DRVOR As String = ""

                If dtKAVOR.Rows.Count > 0 Then
                    DRVOR = CType(dtKAVOR.Rows(0).Item("DRVOR"), String)
                    If iBSStr(GetItemID(DRVOR, "RTF")).Trim = "T" Then
                        RTF_AKTIV = True
                    End If
                End If
            Catch ex As Exception

            Finally
                If Not cmdDb Is Nothing Then
                    cmdDb.Dispose()
                End If
            End Try
        End If

        If tsm_1BLATT.Checked Then
            B_BL_MENGE.Text = "Blattmenge (1!)"
            B_BL_MENGE.Appearance.ForeColor = Color.DarkBlue
        End If

        ' KURZ1 spans the combined widths of the five level headers plus H_POS and H_IND.
        KURZ1.Width = H_ST5.Width + H_ST4.Width + H_ST3.Width +
                      H_ST2.Width + H_ST1.Width + H_POS.Width +
                      H_IND.Width


        ' The GSHIFT toolbar button and its separator stay visible only when AppVar.BENUTZER
        ' equals "xy".
        If AppVar.BENUTZER = "xy" Then
        Else
            tsb_GSHIFT.Visible = False
            tss_GSHIFT.Visible = False
        End If

        ' The last sheet is restored only when the stored project matches the current PROJEKT_NR
        ' after trimming. The row whose BNR equals it is selected, and if none matches, no row
        ' stays selected.
        If iBSStr(PRZuLetzt).Trim = iBSStr(PROJEKT_NR).Trim And
           iBSStr(BLZuLetzt).Trim <> "" Then

            BLATT.Value = iBSStr(BLZuLetzt).Trim

            For Each Zeile As UltraGridRow In BLANZ.Rows
                If BLATT.Value = iBSStr(Zeile.Cells("BNR").Value).Trim Then
                    Zeile.Selected = True
                    Zeile.Activated = True
                Else
                    Zeile.Selected = False
                    Zeile.Activated = False
                End If
            Next

            ' In one-sheet mode, L_ME_ANZ refreshes the display for the restored sheet.
            If tsm_1BLATT.Checked Then

                Call L_ME_ANZ()

            End If

        End If

        L_MEANZ_ZH()


    End Sub

    ''' <summary>
    ''' Fonts are set on the form's direct controls only. Nested controls take them through the
    ''' WinForms ambient Font unless they set their own. SCHRIST "Bold" is tested before the
    ''' tsm_SCHRIST menu, so it wins, and the menu path leaves A_PROJEKT's font untouched. Any other
    ''' SCHRIST value with the menu unchecked changes nothing.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each Control As Control In Me.Controls
                Control.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

            A_PROJEKT.Font = New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked Then
            For Each Control As Control In Me.Controls
                Control.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each Control As Control In Me.Controls
                Control.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next

            A_PROJEKT.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        End If
    End Sub

    Private Sub L_SCHALTEN()
    End Sub
End Class
