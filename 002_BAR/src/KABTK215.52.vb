' Runs the startup of the KABTK215 form: it checks access, prepares the toolbars and panels, opens
' two ODBC connections and loads the settings and trees the screen needs. L_START must run in a
' fixed order: START_INI and L_SCHRIST first, then the L_HOLE_* loaders, then L_ANMELDEN, whose
' DollarStatus decides whether the form stays open. After that it fills the trees and binds the
' KABPOS, KABTL, KABEKT and KABPRZ data adapters to cnnPGMKAIBS through command builders. It then
' picks the starting position from LEPO. L_SCHRIST applies the Bold or Regular font to the form's
' controls from SCHRIST and the tsm_SCHRIST menu item.
Imports System.Data.Odbc
Imports GL

Partial Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '   S T A R T    U N D    S Y S T E M I N I

    Public Sub L_START()
        ' The four L toolbar buttons and their separators start hidden and are shown again further
        ' down only when tsb_UM is checked after the L_HOLE_* loaders have run.
        tsb_LT.Visible = False
        tsb_LM.Visible = False
        tsb_LG.Visible = False
        tsb_LL.Visible = False
        tss_LT.Visible = False
        tss_LM.Visible = False
        tss_LG.Visible = False
        tss_LL.Visible = False

        ' When VerboteneVarianten contains "215", the user gets a message box with a single OK
        ' button and the form closes before any connection or setting is touched, so the Return is
        ' needed to stop the rest of the setup running on a closing form.
        If VerboteneVarianten.IndexOf("215") >= 0 Then
            ' ASKText is emptied first so that only the keys written here reach ASK; every T and B
            ' key up to 5 is written, but only T0 and B0 carry text.
            ASKText = ""
            PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            'bis T5
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            'bis B5
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            Me.Close()
            Return
        End If

        '------------
        START_INI()
        '------------


        '================> Std. Varianten INIT gemäß Messe- oder Politik-Version
        L_SCHRIST()

        ' The ten favourite buttons all get FavoritenFarbe even though they are hidden here, so
        ' any code that shows one later finds it already coloured.
        PALAB(Me)
        B_GRUEN.Visible = False
        B_ROT.Visible = False
        tsb_F01.Visible = False
        tsb_F01.BackColor = FavoritenFarbe
        tss_F01.Visible = False
        tsb_F02.Visible = False
        tsb_F02.BackColor = FavoritenFarbe
        tss_F02.Visible = False
        tsb_F03.Visible = False
        tsb_F03.BackColor = FavoritenFarbe
        tss_F03.Visible = False
        tsb_F04.Visible = False
        tsb_F04.BackColor = FavoritenFarbe
        tss_F04.Visible = False
        tsb_F05.Visible = False
        tsb_F05.BackColor = FavoritenFarbe
        tss_F05.Visible = False
        tsb_F06.Visible = False
        tsb_F06.BackColor = FavoritenFarbe
        tss_F06.Visible = False
        tsb_F07.Visible = False
        tsb_F07.BackColor = FavoritenFarbe
        tss_F07.Visible = False
        tsb_F08.Visible = False
        tsb_F08.BackColor = FavoritenFarbe
        tss_F08.Visible = False
        tsb_F09.Visible = False
        tsb_F09.BackColor = FavoritenFarbe
        tss_F09.Visible = False
        tsb_F10.Visible = False
        tsb_F10.BackColor = FavoritenFarbe
        tss_F10.Visible = False
        StartMerker = True
        PROJEKT_REF = PROJEKT_NR

        Panel1.Hide()

        KAANZ.Hide()

        LetztesProgramm = "KABTK215"

        tsm_Textsuche.BackColor = HeaderFarbe

        ' A failed Open only sets DollarStatus to -999 and setup carries on; the form is closed
        ' only by the DollarStatus check after L_ANMELDEN.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        '*******************************************************************************
        ' fùr RTF oder Standard
        If RTF_AKTIV = True Then
            ' In RTF mode the rich-text box takes the plain box's size so that the two can replace
            ' each other; both are hidden again further down with the other panels.
            LANG.Hide()
            RTF_LANG.Height = LANG.Height
            RTF_LANG.Width = LANG.Width
        Else
            RTF_LANG.Hide()
        End If
        '*******************************************************************************

        OZANZ.Hide()
        PVANZ.Hide()
        TLEIN.Hide()
        Panel_EKT.Hide()
        TLEIN.Dock = DockStyle.Fill

        LOANZ.Hide()
        MAANZ.Hide()
        GEANZ.Hide()

        TLANZ.Hide()
        RLANZ.Hide()
        REANZ.Hide()

        SUANZ.Hide()
        ' SUANZ and POANZ get the same fixed size of 342 by 206 pixels.
        SUANZ.Height = 206
        SUANZ.Width = 342

        POANZ.Hide()
        POANZ.Height = 206
        POANZ.Width = 342


        OZ_LVM.Hide()
        EP_ZIEL.Hide()

        GES_B.Hide()
        GES_H.Hide()
        PART.Hide()

        LANG.Hide()
        RTF_LANG.Hide()

        NOTIZ.Hide()

        Me.Text = Me_Text
        Me.iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        If SCREEN_VER < 1024 Then


            ' On a screen lower than 1024 pixels, Panel1 loses its bottom anchor and the form is
            ' made 50 pixels shorter than the screen; a screen height of 768, for example, gives a
            ' form 718 high.
            Panel1.Anchor = AnchorStyles.Top + AnchorStyles.Left + AnchorStyles.Right


            Me.Height = SCREEN_VER - 50

        End If
        ' These loaders run before the tsb_UM test below, so the state of that button comes from
        ' them.
        L_HOLE_VG()
        L_HOLE_SM()
        L_HOLE_FF()
        L_HOLE_PR()
        If tsb_UM.Checked = True Then
            ' A SplitterDistance of 9999 pushes the vertical splitter as far as the control allows
            ' before the L buttons are shown.
            SPLITTER_VER.SplitterDistance = 9999
            tsb_LT.Visible = True
            tsb_LM.Visible = True
            tsb_LG.Visible = True
            tsb_LL.Visible = True
            tss_LT.Visible = True
            tss_LM.Visible = True
            tss_LG.Visible = True
            tss_LL.Visible = True
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' 31.08.09 <<
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        End If


        '************************************************************************
        '************************************************************************
        '************************************************************************

        '          A N M E L D U N G


        '************************************************************************
        '************************************************************************
        '************************************************************************
        L_ANMELDEN()
        ' A negative DollarStatus at this point closes the form and skips every data load that
        ' follows.
        If DollarStatus < 0 Then
            Me.Close()
            Return
        End If


        '###################################################################################################

        L_HOLE_BA()
        L_HOLE_KA()
        L_HOLE_PS()

        L_TLINI()

        Panel_EKT.Hide()
        ' Panel_EKT is placed at the top-left of TLEIN and sized to it; TLEIN was docked to Fill
        ' above, so this size depends on the layout done so far.
        Panel_EKT.Location = New Point(0, 0)
        Panel_EKT.Width = TLEIN.Width
        Panel_EKT.Height = TLEIN.Height

        ' Both branches show SPLITTER_EKT with the same size and splitter_ekt_dis and differ only
        ' in orientation, which tsm_EKT_Q selects.
        If tsm_EKT_Q.Checked = True Then
            SPLITTER_EKT.Show()
            SPLITTER_EKT.Orientation = Orientation.Horizontal
            SPLITTER_EKT.Width = Panel_EKT.Width
            SPLITTER_EKT.Height = Panel_EKT.Height
            SPLITTER_EKT.SplitterDistance = splitter_ekt_dis
        Else
            SPLITTER_EKT.Show()
            SPLITTER_EKT.Orientation = Orientation.Vertical
            SPLITTER_EKT.Width = Panel_EKT.Width
            SPLITTER_EKT.Height = Panel_EKT.Height
            SPLITTER_EKT.SplitterDistance = splitter_ekt_dis
        End If

        '##################################################################################################
        StartMerker = True

        Panel1.Show()
        Me.Refresh()
        L_LO_TREE()
        L_GE_TREE()

        ' In batch mode the MA and TL trees are built by the background worker, and their check
        ' boxes stay disabled so that they are not used while the worker runs.
        If tsm_BATCH.Checked = True Then
            CB_MA.Enabled = False
            CB_TL.Enabled = False
            BGW.RunWorkerAsync()
        Else
            L_MA_TREE()
            L_TL_TREE()
        End If
        REANZ.Hide()

        ' A checked tsm_POLI clears P_TREE before L_OZ_TREE builds the OZ tree.
        If tsm_POLI.Checked = True Then
            P_TREE = False
        End If
        L_OZ_TREE()

        ' KAS113_LSHIFT receives LEPO as it stands at this point, before the
        ' VerbindungsOffizier/OZZuLetzt selection further down.
        KAS113_LSHIFT(LEPO, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        If G_POS = "" Then
        Else
        End If


        ' The checked state of tsm_EKT is inverted and then its click is raised, so the menu's
        ' click handler runs once during startup against the inverted state.
        If tsm_EKT.Checked = True Then
            tsm_EKT.Checked = False
        Else
            tsm_EKT.Checked = True
        End If
        tsm_EKT.PerformClick()

        ' Erfassungsart "T" puts the focus on TLEIN and calls L_AUF_MIT; any other value goes
        ' through the tsm_TLEKT click instead.
        If ErfassungsArt = "T" Then
            TLEIN.Focus()
            L_AUF_MIT()
        Else
            tsm_TLEKT.PerformClick()
        End If
        CB_TL.Checked = False
        CB_GE.Checked = False
        CB_MA.Checked = False
        CB_LO.Checked = False
        REANZ.Hide()
        stamm_anz = "T"

        ' With stamm_anz set to "T" just above, the T branch is taken: CB_TL is checked and TLANZ
        ' opens when tlzae is above zero or batch mode is on, since in batch mode the count is not
        ' yet known.
        If stamm_anz = "L" Then
            CB_LO.Checked = True
            If lozae > 0 Then
                LOANZ.Show()
            End If
        ElseIf stamm_anz = "G" Then
            CB_GE.Checked = True
            If gezae > 0 Then
                GEANZ.Show()
            End If
        ElseIf stamm_anz = "T" Then
            CB_TL.Checked = True
            If tlzae > 0 Or tsm_BATCH.Checked = True Then
                TLANZ.Show()
            End If
        Else
            CB_MA.Checked = True
            If mazae > 0 Then
                MAANZ.Show()
            End If
        End If

        '######### KABPOS ###################################################################################################################################################################
        Dim cmdKABPOS As New OdbcCommand
        ' Filling dtKABPOS gives the DataTable the columns of KABPOS, and the command builder
        ' derives the insert, update and delete commands from this SELECT; daKABPOS and dtKABPOS
        ' are shared with the rest of the form for later writes.
        With cmdKABPOS
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
                .CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmdKABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim ff As New Fehlermeldung(st, ex, False, "")
                ' Any failure is reported through Fehlermeldung, and Exit Sub then leaves every
                ' later adapter, tooltip and position step undone.
                Exit Sub
            Finally
            End Try
            Try
                cbKABPOS = New OdbcCommandBuilder(daKABPOS)
                ' Passing True makes the builder name its parameters after the table columns
                ' instead of numbering them.
                daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
                daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
                daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim ff As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
            End Try

        End With
        '######### KABTL ####################################################################################################################################################################
        Dim cmdKABTL As New OdbcCommand
        ' KABTL follows the same pattern as KABPOS, bound to daKABTL and dtKABTL.
        With cmdKABTL
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"
                .CommandType = CommandType.Text
                daKABTL.SelectCommand = cmdKABTL
                dtKABTL = New DataTable
                daKABTL.Fill(dtKABTL)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim ff As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
            End Try
            Try
                cbKABTL = New OdbcCommandBuilder(daKABTL)
                daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
                daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
                daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim ff As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
            End Try

        End With
        '######### KABEKT ###################################################################################################################################################################
        Dim cmdKABEKT As New OdbcCommand
        ' KABEKT follows the same pattern, bound to daKABEKT and dtKABEKT.
        With cmdKABEKT
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"
                .CommandType = CommandType.Text
                daKABEKT.SelectCommand = cmdKABEKT
                dtKABEKT = New DataTable
                daKABEKT.Fill(dtKABEKT)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim ff As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
            End Try
            Try
                cbKABEKT = New OdbcCommandBuilder(daKABEKT)
                daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
                daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
                daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim ff As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
            End Try

        End With
        '######### KABPRZ ###################################################################################################################################################################
        Dim cmdKABPRZ As New OdbcCommand
        ' KABPRZ follows the same pattern, bound to daKABPRZ and dtKABPRZ.
        With cmdKABPRZ
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
                .CommandType = CommandType.Text
                daKABPRZ.SelectCommand = cmdKABPRZ
                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim ff As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
            End Try
            Try
                cbKABPRZ = New OdbcCommandBuilder(daKABPRZ)
                daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
                daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
                daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim ff As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
            End Try

        End With

        PART.Appearance.BackColor = Color.Gainsboro
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        ' Tooltips are on only when both TOOLTIP_EIN and tsm_TT allow them; when TOOLTIP_EIN is
        ' off, the menu item is also unchecked so that the two agree.
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If
        tsm_OPTIONEN.HideDropDown()


        Try
            ' A non-empty VerbindungsOffizier wins and is then cleared, so it is used for one
            ' start only; otherwise a non-empty OZZuLetzt replaces LEPO, and with both empty LEPO
            ' keeps its earlier value.
            If VerbindungsOffizier = "" Then
                If OZZuLetzt <> "" Then LEPO = OZZuLetzt
            Else
                LEPO = VerbindungsOffizier
                VerbindungsOffizier = ""
            End If
        Catch ex As Exception
        End Try
        ' L_ANZ_OZ receives the LEPO chosen just above.
        L_ANZ_OZ(LEPO)

        If tsm_ANZ_LT.Checked = True Then
            L_KABAL220()
            ' Errors from KABAL220_ANZ are swallowed, so a failure there does not stop the
            ' startup.
            Try : X_KABAL220.KABAL220_ANZ() : Catch ex As Exception : End Try
        End If

        ' The KAVOR lookup runs only when RTF is off and can only switch it on; it comes after the
        ' RTF layout choice above, so it affects only code that reads RTF_AKTIV later.
        If RTF_AKTIV = False Then

            Dim cmd As New Odbc.OdbcCommand
            Try
                cmd.Parameters.Clear()
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                ' ODBC binds "?" placeholders by position, so the PROGRAMM parameter has to be
                ' added before BENUTZER.
                cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                cmd.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmd
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim DRVOR As String = ""
                If dtKAVOR.Rows.Count > 0 Then
                    DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                    ' Only the first matching row is read; its DRVOR string must carry the RTF
                    ' item with the value "T", spaces trimmed, to turn RTF on, and any error just
                    ' leaves RTF_AKTIV false.
                    If iBSStr(GetItemID(DRVOR, "RTF")).Trim = "T" Then RTF_AKTIV = True
                End If
            Catch ex As Exception
            Finally
                ' The command is disposed in Finally so that it is released even when the query
                ' fails.
                If Not cmd Is Nothing Then
                    cmd.Dispose()
                End If
            End Try

        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' The font is set from SCHRIST and tsm_SCHRIST: "Bold", or any other value with tsm_SCHRIST
    ''' checked, gives bold 8 pt with A_PROJEKT at bold 9 pt. "Regular" with tsm_SCHRIST unchecked
    ''' gives regular 8 pt with A_PROJEKT at bold 8 pt, and any other value leaves the fonts
    ''' unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        '###############################################################################################################
        '***************************************************************************************************************
        '  Schrift auf Bold od. Regular>>
        '  Schriftumstellung eingebaut um bestmŲgliche Kompatibilitšt mit Access oder KOALA herzustellen.
        '  Ist die Cheboxchen nicht aktiviert wird Schrift Regular erzwungen
        '  sonst wird Bold verwendet
        '  man sollte die Regular-Schrift nur dann verwenden, wenn z.B. Verzahnungsprobleme auftreten
        '  sonst ist es besser den Monitor so einzustellen, dass Bold kein Problem ist
        '***************************************************************************************************************
        '###############################################################################################################

        If SCHRIST = "Bold" Then
            ' Controls lists only the form's direct children; controls inside containers get the
            ' new font through WinForms font inheritance unless they set their own.
            For Each ctl As Control In Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Else
            If tsm_SCHRIST.Checked = True Then
                For Each ctl As Control In Controls
                    ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next
                A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            ElseIf SCHRIST = "Regular" Then
                For Each ctl As Control In Controls
                    ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                Next
                ' In Regular mode A_PROJEKT still gets bold, but at 8 pt instead of the 9 pt used
                ' in Bold mode.
                A_PROJEKT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            End If
        End If

    End Sub

End Class
