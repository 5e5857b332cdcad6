' Runs the start-up sequence of the KABEN220 cost-entry form inside L_START. It first refuses
' access when the program variant is blocked. Otherwise it opens the two ODBC connections and
' checks the user's rights in KAUSERE. It then calls the L_HOLE_* loaders in a fixed order,
' showing progress on UPB and the status line, and tidies KABPOS flags for the project. It closes
' the form when no positions exist, and finally restores the last order number and sets which
' header fields and panels are usable. DollarStatus is the shared channel through which the called
' loaders signal that the form must close.
Imports CYLARIA.ENTW.iBS
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Windows.Forms
Imports Infragistics.UIPerformance
Imports Infragistics.Win
Imports GL

Partial Class KABEN220
    Inherits iBSForm

    ''' <summary>
    ''' Entered with StartMerker set to True for the whole sequence. Every early exit calls Close()
    ''' followed by Exit Sub, so no later step runs against a half-initialised form.
    ''' </summary>
    Private Sub L_START()

        ' The LT/LM/LG/LL buttons and separators start hidden. They are shown again further down
        ' only when tsb_UM is checked after L_TLEIN.
        tsb_LT.Visible = False
        tsb_LM.Visible = False
        tsb_LG.Visible = False
        tsb_LL.Visible = False
        tss_LT.Visible = False
        tss_LM.Visible = False
        tss_LG.Visible = False
        tss_LL.Visible = False
        ' When "220" is found in VerboteneVarianten, only the access-denied dialog runs and the
        ' form closes. The entire initialisation sits in the Else branch.
        If VerboteneVarianten.IndexOf("220") >= 0 Then
            ' ASKText is rebuilt from empty with PutItemID: T0 carries the message, T1–T5 are
            ' cleared, B0 is the only button label, and BI is set as well. DollarStatus is reset
            ' before ASK() so the dialog starts from a neutral status.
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
            Close()
        Else
            ' Rebuilds today's date by slicing the culture-formatted date string at fixed offsets.
            ' This assumes a dd.MM.yyyy layout, which gives yyyyMMdd; other date formats would
            ' slice the wrong characters.
            Dim DieseWoche As String = System.DateTime.Today().ToString.Substring(6, 4) & System.DateTime.Today().ToString.Substring(3, 2) & System.DateTime.Today().ToString.Substring(0, 2)

            ' Only the Else branch does anything. The user "xq" and firms whose name contains one
            ' of the listed substrings (case-insensitive) keep the tsm_KABOP220 menu entry; every
            ' other firm has it hidden.
            If AppVar.BENUTZER = "xq" Then

            ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("nordhof") >= 0 Then

            ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("ostfeld") >= 0 Then

            ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0 Then

            ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("westtal") >= 0 Then

            Else

                tsm_KABOP220.Visible = False
            End If

            KASOUT.START_INI()
            ' Schriftgutrichtungen laden
            L_SCHRIST()

            Call PALAB(Me)

            ' StartMerker stays True until the end of the sequence. LetztesProgramm records this
            ' form, and OZAktuell is cleared before the order-number tree and KAS113 call further
            ' down use it.
            StartMerker = True
            LetztesProgramm = "KABEN220"
            OZAktuell = ""
            Panel1.Show()
            tsb_TLNR.Visible = False
            tsb_TSNR.Visible = False
            SUEIN.Appearance.ForeColor = System.Drawing.Color.Black
            SUEIN.Appearance.BackColor = HeaderFarbe
            ' Forces lower case in the SUEIN field as the user types.
            SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
            tstb_ZEILE.ForeColor = System.Drawing.Color.Black
            tstb_ZEILE.BackColor = HeaderFarbe

            ' Both connections are opened in one Try. If either fails, DollarStatus becomes -999,
            ' and the remaining start-up steps still run.
            Try
                cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
                cnnPGMDBIBS.Open()
                cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
                cnnPGMKAIBS.Open()
            Catch ex As Exception
                DollarStatus = -999
            End Try

            PROJEKT_REF = PROJEKT_NR

            B_GRUEN.Visible = False
            B_ROT.Visible = False
            ' Rechte des Users einlesen
            Using cmdKAUSERE As New Odbc.OdbcCommand
                With cmdKAUSERE
                    .Parameters.Clear()
                End With
                Try

                    With cmdKAUSERE
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KAUSERE WHERE BENUTZER = ? "

                        .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

                        .CommandType = CommandType.Text
                    End With
                    daKAUSERE.SelectCommand = cmdKAUSERE
                    daKAUSERE.Fill(dtKAUSERE)
                    ' An empty result takes no action in this branch. The Rows(0) access below
                    ' then throws inside its own Try, the empty Catch swallows it, and start-up
                    ' continues as if P04 allowed entry.
                    If dtKAUSERE.Rows.Count = 0 Then

                    End If
                    Try

                        ' A P04 value of "N" means the user may not record or change costs. A
                        ' warning dialog is shown and the form closes before any data is loaded.
                        If iBSStr(dtKAUSERE.Rows(0).Item("P04")).Trim = "N" Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Ihre Sicherheitseinstellungen erlauben keine Kostenerfassung/änderung!")
                            PutItemID(ASKText, "T1", "Programmabbruch")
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
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            Close()
                            Exit Sub
                        End If
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                    ' Query or adapter failures, as opposed to a missing row, are handed with the
                    ' current stack trace to Fehlermeldung. Start-up then continues.
                    Dim st As New System.Diagnostics.StackTrace()
                    Dim F As New Fehlermeldung(st, ex, False, "")
                End Try
            End Using

            iBS_SetStatusText("Start...")
            Refresh()

            ' Each display panel is hidden and docked to Fill, so later code can switch views by
            ' showing one panel in the same area. LANG and RTF_TEXT are docked but not hidden.
            KAANZ_Panel.Hide()
            KAANZ_Panel.Dock = DockStyle.Fill
            EKSAM_Panel.Hide()
            EKSAM_Panel.Dock = DockStyle.Fill
            OZANZ.Hide()
            OZANZ.Dock = DockStyle.Fill
            TLEKT.Hide()
            TLEKT.Dock = DockStyle.Fill
            LOANZ.Hide()
            LOANZ.Dock = DockStyle.Fill
            MAANZ.Hide()
            MAANZ.Dock = DockStyle.Fill
            GEANZ.Hide()
            GEANZ.Dock = DockStyle.Fill
            TLANZ.Hide()
            TLANZ.Dock = DockStyle.Fill
            PVANZ.Hide()
            PVANZ.Dock = DockStyle.Fill
            SUANZ.Hide()
            SUANZ.Dock = DockStyle.Fill
            KAANZ.Hide()
            KAANZ.Dock = DockStyle.Fill
            LANG.Dock = DockStyle.Fill
            RTF_TEXT.Dock = DockStyle.Fill

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' Switches on the progress display. Each following phase advances UPB by one
            ' PerformStep, then updates the status text, then calls Refresh() so the message
            ' paints before the blocking load starts.
            L_PB_ANZ("EIN", 14)

            UPB.PerformStep()
            iBS_SetStatusText("Einlesen der Benutzerdaten aktiv...")
            Refresh()
            L_HOLE_VG()
            ' A DollarStatus of -1 after L_HOLE_VG aborts start-up and closes the form.
            If DollarStatus = -1 Then
                Close()
                Exit Sub
            End If
            UPB.PerformStep()
            iBS_SetStatusText("Einlesen der Stammdatenmasken aktiv...")
            Refresh()
            L_HOLE_SM()
            UPB.PerformStep()
            iBS_SetStatusText("Einlesen der Funktionsfavoriten aktiv...")
            Refresh()
            L_HOLE_FF()
            UPB.PerformStep()
            iBS_SetStatusText("Einlesen der Maskentexte aktiv...")
            Refresh()
            L_HOLE_MT()
            UPB.PerformStep()
            iBS_SetStatusText("Einlesen der Projektdaten aktiv...")
            Refresh()
            L_HOLE_PR()
            ' L_HOLE_PR signals cancellation with 999. The status is reset to 0 before closing, so
            ' the value does not leak into later checks.
            If DollarStatus = 999 Then
                DollarStatus = 0
                Close()
                Exit Sub
            End If

            UPB.PerformStep()
            iBS_SetStatusText("Initialisierung der Teilleistungen aktiv...")
            Refresh()
            L_TLEIN()
            ' With tsb_UM checked, SPLITTER_VRE is set to a very large distance and the
            ' LT/LM/LG/LL buttons hidden at the start become visible.
            If tsb_UM.Checked = True Then
                SPLITTER_VRE.SplitterDistance = 9999
                tsb_LT.Visible = True
                tsb_LM.Visible = True
                tsb_LG.Visible = True
                tsb_LL.Visible = True
                tss_LT.Visible = True
                tss_LM.Visible = True
                tss_LG.Visible = True
                tss_LL.Visible = True
            End If


            UPB.PerformStep()
            iBS_SetStatusText("Anmeldeaktion aktiv...")
            Refresh()
            L_ANMELDEN()
            ' Any negative DollarStatus after L_ANMELDEN, including the -999 left by a failed
            ' connection open, closes the form here.
            If DollarStatus < 0 Then
                Close()
                Exit Sub
            End If
            UPB.PerformStep()
            iBS_SetStatusText("Lesen der Bauakte aktiv...")
            Refresh()
            L_HOLE_BA()

            UPB.PerformStep()
            iBS_SetStatusText("Einlesen der Kostenarten aktiv...")
            Refresh()
            L_HOLE_KA()
            ' L_HOLE_KZ runs right after L_HOLE_KA within the same progress step.
            L_HOLE_KZ()

            UPB.PerformStep()
            iBS_SetStatusText("Projektsummenermittlung (Stunden/Gesamtsummen) aktiv...")
            Refresh()
            L_HOLE_PS()

            UPB.PerformStep()
            iBS_SetStatusText("Initialisierung EKT aktiv...")
            Refresh()
            L_EKINI()

            UPB.PerformStep()
            iBS_SetStatusText("Einlesen der Lohnstammdaten aktiv...")
            Refresh()
            L_LO_TREE()

            UPB.PerformStep()
            iBS_SetStatusText("Einlesen der Gerätestammdaten aktiv...")
            Refresh()
            L_GE_TREE()

            ' In batch mode, the material and standard sub-service trees are not built here;
            ' BGW.RunWorkerAsync starts the background worker. CB_MA and CB_TL are disabled when
            ' the worker starts. In non-batch mode, both trees load synchronously with two extra
            ' progress steps.
            If tsm_BATCH.Checked = True Then
                CB_MA.Enabled = False
                CB_TL.Enabled = False
                BGW.RunWorkerAsync()
            Else

                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Materialstammdaten aktiv...")
                Refresh()
                L_MA_TREE()

                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Stammteilleistungsdaten aktiv...")
                Refresh()
                L_TL_TREE()

            End If

            ' The quantity-unit dropdown uses the ME column both as the shown text and as the
            ' stored value.
            DD_ME.DataSource = Lese_Mengeneinheiten()
            DD_ME.DisplayMember = "ME"
            DD_ME.ValueMember = "ME"

            Panel1.Show()
            Refresh()

            ' A checked tsm_POLI switches P_TREE off.
            If tsm_POLI.Checked = True Then P_TREE = False
            ' With tsm_KEIHT checked, every stage row (KZ_STUFE true) of this firm and project
            ' whose POSART is NULL gets POSART "N". Failures are ignored.
            If tsm_KEIHT.Checked = True Then
                Using cmdKABPO = New Odbc.OdbcCommand
                    With cmdKABPO
                        Try
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "UPDATE KABPOS SET POSART = ?  WHERE POSART IS NULL AND FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ?"

                            .Parameters.Add("POSART", Odbc.OdbcType.Char).Value = "N"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            MacheCmdParameterBool(cmdKABPO, "KZ_STUFE", True)


                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()

                        Catch ex As Exception

                        End Try

                    End With
                End Using

            End If

            ' Clears KZ_WIEVOR on all stage rows of the project that currently have it set. ODBC
            ' binds parameters by position, not by name. The first KZ_WIEVOR parameter (False)
            ' therefore fills the SET placeholder and the second (True) fills the WHERE
            ' placeholder, and swapping the two Add calls would invert the update.
            Using cmdKABPO As New Odbc.OdbcCommand
                With cmdKABPO
                    Try

                        .Connection = cnnPGMKAIBS
                        .Parameters.Clear()
                        .CommandText = "UPDATE KABPOS SET KZ_WIEVOR = ?  WHERE KZ_WIEVOR = ? AND FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ?"

                        MacheCmdParameterBool(cmdKABPO, "KZ_WIEVOR", False)
                        MacheCmdParameterBool(cmdKABPO, "KZ_WIEVOR", True)
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        MacheCmdParameterBool(cmdKABPO, "KZ_STUFE", True)

                        .CommandType = CommandType.Text
                        .ExecuteNonQuery()

                    Catch ex As Exception

                    End Try

                End With
            End Using

            ' Selects the order numbers of non-stage rows (KZ_STUFE false) above the fixed
            ' comparison key for this firm and project. dtKABPOS is replaced with a new table, so
            ' no earlier rows remain.
            Dim cmdKABPOZ As New Odbc.OdbcCommand
            cmdKABPOZ.Connection = cnnPGMKAIBS
            cmdKABPOZ.CommandText = "SELECT OZ FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ?"
            cmdKABPOZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPOZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABPOZ.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
            MacheCmdParameterBool(cmdKABPOZ, "KZ_STUFE", False)

            cmdKABPOZ.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOZ
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' A project with no matching position rows cannot be edited. The user is told, and the
            ' form closes before the tree is built.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Positionen im Projekt vorhanden!")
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Close()
                Exit Sub
            End If

            L_OZ_TREE()
            ' Runs after L_OZ_TREE with OZAktuell and the G_* stage and position fields. The
            ' G_OZST5…G_OZST1 values read further down are taken after this call.
            KAS113.KAS113_LSHIFT(OZAktuell, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            CB_TL.Checked = True
            CB_GE.Checked = False
            CB_MA.Checked = False
            CB_LO.Checked = False
            ' stamm_anz is set to "T" immediately before the test, so the sub-service view TLANZ
            ' is the one shown at start. The other three panels stay hidden.
            stamm_anz = "T"
            If stamm_anz = "T" Then
                CB_TL.Checked = True
                TLANZ.Show()
                MAANZ.Hide()
                GEANZ.Hide()
                LOANZ.Hide()
            ElseIf stamm_anz = "M" Then
                CB_MA.Checked = True
                TLANZ.Hide()
                MAANZ.Show()
                GEANZ.Hide()
                LOANZ.Hide()
            ElseIf stamm_anz = "G" Then
                CB_GE.Checked = True
                TLANZ.Hide()
                MAANZ.Hide()
                GEANZ.Show()
                LOANZ.Hide()
            ElseIf stamm_anz = "L" Then
                CB_LO.Checked = True
                TLANZ.Hide()
                MAANZ.Hide()
                GEANZ.Hide()
                LOANZ.Show()
            End If

            ' L_KABINI runs after the standard-data view is chosen and before OZANZ is shown.
            L_KABINI()

            OZANZ.Show()

            UTOOLTIP.Enabled = TOOLTIP_EIN
            UTOOLTIP.InitialDelay = TT_DELAY

            ' Order-number header fields take the configured FARBE_ANZ_V/FARBE_ANZ_H colours.
            ' Fields that are not edited here are painted on light grey, calculated prices are
            ' blue, hours are green, and EP_ZIEL2 uses red text.
            H_ST5.Appearance.ForeColor = FARBE_ANZ_V
            H_ST5.Appearance.BackColor = FARBE_ANZ_H
            H_ST4.Appearance.ForeColor = FARBE_ANZ_V
            H_ST4.Appearance.BackColor = FARBE_ANZ_H
            H_ST3.Appearance.ForeColor = FARBE_ANZ_V
            H_ST3.Appearance.BackColor = FARBE_ANZ_H
            H_ST2.Appearance.ForeColor = FARBE_ANZ_V
            H_ST2.Appearance.BackColor = FARBE_ANZ_H
            H_ST1.Appearance.ForeColor = FARBE_ANZ_V
            H_ST1.Appearance.BackColor = FARBE_ANZ_H
            H_POS.Appearance.ForeColor = FARBE_ANZ_V
            H_POS.Appearance.BackColor = FARBE_ANZ_H
            H_IND.Appearance.ForeColor = FARBE_ANZ_V
            H_IND.Appearance.BackColor = FARBE_ANZ_H

            H_KURZ.Appearance.ForeColor = FARBE_ANZ_V
            H_KURZ.Appearance.BackColor = FARBE_ANZ_H
            H_ME.Appearance.ForeColor = FARBE_ANZ_V
            H_ME.Appearance.BackColor = System.Drawing.Color.LightGray
            LV_MENGE.Appearance.ForeColor = FARBE_ANZ_V
            LV_MENGE.Appearance.BackColor = System.Drawing.Color.LightGray
            VA_MENGE.Appearance.ForeColor = FARBE_ANZ_V
            VA_MENGE.Appearance.BackColor = System.Drawing.Color.LightGray

            EP_ZIEL.Appearance.ForeColor = FARBE_ANZ_V
            EP_ZIEL2.Appearance.ForeColor = System.Drawing.Color.Red
            EP_ZIEL.Appearance.BackColor = FARBE_ANZ_H
            EP_ZIEL2.Appearance.BackColor = System.Drawing.Color.LightGray

            GP_ZIEL.Appearance.ForeColor = FARBE_ANZ_V
            GP_ZIEL2.Appearance.ForeColor = FARBE_ANZ_V
            GP_ZIEL.Appearance.BackColor = System.Drawing.Color.LightGray
            GP_ZIEL2.Appearance.BackColor = System.Drawing.Color.LightGray

            EP_KALK.Appearance.ForeColor = System.Drawing.Color.Blue
            EP_KALK.Appearance.BackColor = System.Drawing.Color.LightGray
            GP_KALK.Appearance.ForeColor = System.Drawing.Color.Blue
            GP_KALK.Appearance.BackColor = System.Drawing.Color.LightGray
            H_PA.Appearance.ForeColor = FARBE_ANZ_V
            H_PA.Appearance.BackColor = System.Drawing.Color.LightGray
            EH_KALK.Appearance.ForeColor = System.Drawing.Color.Green
            EH_KALK.Appearance.BackColor = System.Drawing.Color.LightGray
            GH_KALK.Appearance.ForeColor = System.Drawing.Color.Green
            GH_KALK.Appearance.BackColor = System.Drawing.Color.LightGray
            Try


                ' A non-empty VerbindungsOffizier takes precedence over the last used OZZuLetzt
                ' and is cleared once consumed, so it applies to one start only. When both are
                ' empty, OZAktuell stays "" from earlier.
                If VerbindungsOffizier = "" Then

                    If OZZuLetzt <> "" Then
                        OZAktuell = OZZuLetzt
                    End If
                Else
                    OZAktuell = VerbindungsOffizier
                    VerbindungsOffizier = ""
                End If
            Catch ex As Exception
            End Try
            L_ANZ_OZ()

            ' The highest stage level with a value above zero decides how many stage header fields
            ' stay enabled. For example, G_OZST5 = 0, G_OZST4 = 0 and G_OZST3 = 2 disable only
            ' H_ST5 and H_ST4. If all five are zero, all five stage fields are disabled.
            If G_OZST5 > 0 Then

            ElseIf G_OZST4 > 0 Then
                H_ST5.Enabled = False
            ElseIf G_OZST3 > 0 Then
                H_ST5.Enabled = False
                H_ST4.Enabled = False
            ElseIf G_OZST2 > 0 Then
                H_ST5.Enabled = False
                H_ST4.Enabled = False
                H_ST3.Enabled = False
            ElseIf G_OZST1 > 0 Then
                H_ST5.Enabled = False
                H_ST4.Enabled = False
                H_ST3.Enabled = False
                H_ST2.Enabled = False

            Else
                H_ST5.Enabled = False
                H_ST4.Enabled = False
                H_ST3.Enabled = False
                H_ST2.Enabled = False
                H_ST1.Enabled = False
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
            ' With tsm_ANZ_LT checked, the KABAL220 view is prepared and displayed. Display errors
            ' are swallowed so start-up still finishes.
            If tsm_ANZ_LT.Checked = True Then
                L_KABAL220()
                Try
                    X_KABAL220.KABAL220_ANZ()
                Catch ex As Exception

                End Try
            End If

            ' Marks the end of the start phase. The early Close paths above return before this
            ' line and leave StartMerker True.
            StartMerker = False

            ' RTF_AKTIV can only be switched on here. The GLOBAL/ALLE row of KAVOR is read, and
            ' the flag is set when the RTF entry inside its DRVOR string is "T". No row or any
            ' error leaves the flag False.
            If RTF_AKTIV = False Then
                Using CMDKAVOR As New Odbc.OdbcCommand
                    Try
                        With CMDKAVOR
                            .Parameters.Clear()
                            .Connection = cnnPGMKAIBS
                            .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

                            .CommandType = CommandType.Text
                        End With
                        daKAVOR.SelectCommand = CMDKAVOR
                        dtKAVOR.Clear()
                        daKAVOR.Fill(dtKAVOR)
                        Dim DRVOR As String
                        DRVOR = ""
                        If dtKAVOR.Rows.Count > 0 Then
                            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                            If iBSStr(GetItemID(DRVOR, "RTF")).Trim = "T" Then
                                RTF_AKTIV = True
                            End If
                        End If

                    Catch ex As Exception
                    End Try
                End Using
            End If
        End If
    End Sub

End Class
