' Keeps this form's per-user settings and shows the current project in its header. L_HOLE_VG reads
' the user's KAVOR row, whose DRVOR column holds a keyed settings string written and read through
' GL.UFModule.PutItemID and GetItemID. If there is no row yet, it creates one with defaults. It
' then restores window state, size and position and the menu check marks. It then loads the KABPRO
' project record for the header text and the digit counts of the numbering levels. When the form
' closes, L_SETZE_VG writes the current state back into the same DRVOR string, and the two ODBC
' connections are closed.
Imports System.Data.Odbc
Imports BAR.GL
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win

Partial Class KABOP220

    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Caption text kept as a public field; nothing in this part assigns it to the form.
    ''' </summary>
    Public Me_Text As String = "Angebotsoptimierung [30.11.2020]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    ''' <summary>
    ''' Both connections are closed in the FormClosed handler; KAVOR and KABPRO are both read over
    ''' cnnPGMKAIBS.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    Dim cnnPGMKAIBS As New OdbcConnection
    ''' <summary>
    ''' daKAVOR is shared by L_HOLE_VG and L_SETZE_VG, and each call replaces its select, insert,
    ''' update and delete commands.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim cbKABPOS As New OdbcCommandBuilder
    Dim dtPOS As New DataTable
    Dim drPOS As DataRow = dtPOS.NewRow
    Dim AKPR As String = ""
    Dim LEPO As String = ""
    Dim MEMA As String = ""
    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' Set to False by the first Paint, and held False while L_HOLE_VG clicks tsm_NORM for an
    ''' off-screen window.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim ebene As Integer = 1
    Dim nicht_da_oz As Boolean = True
    Dim nicht_da_no As Boolean = True
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim ka_gruppe As String = "A"
    Friend nichts_machen As Boolean = False
    Dim HITS As Integer = 0
    ''' <summary>
    ''' Start values only; L_HOLE_VG overwrites both with the stored X_POS and Y_POS before they are
    ''' used.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    ''' <summary>
    ''' Row height for the OZANZ grid; 25 matches the default written into a new settings row and is
    ''' the fallback when the stored value reads as 0.
    ''' </summary>
    Dim ozanz_zh As Integer = 25
    Dim va_akt As Decimal = 0.00D
    Dim start_s5 As String = ""
    Dim start_t5 As String = ""
    Dim start_s4 As String = ""
    Dim start_t4 As String = ""
    Dim start_s3 As String = ""
    Dim start_t3 As String = ""
    Dim start_s2 As String = ""
    Dim start_t2 As String = ""
    Dim start_s1 As String = ""
    Dim start_t1 As String = ""

    ''' <summary>
    ''' Decimal totals in sets of six, numbered 1 to 5 plus a gpg variant, each starting at zero.
    ''' </summary>
    Dim gp1_neg_uml_lv As Decimal = 0.00D
    Dim gp2_neg_uml_lv As Decimal = 0.00D
    Dim gp3_neg_uml_lv As Decimal = 0.00D
    Dim gp4_neg_uml_lv As Decimal = 0.00D
    Dim gp5_neg_uml_lv As Decimal = 0.00D
    Dim gpg_neg_uml_lv As Decimal = 0.00D
    Dim gp1_pos_uml_lv As Decimal = 0.00D
    Dim gp2_pos_uml_lv As Decimal = 0.00D
    Dim gp3_pos_uml_lv As Decimal = 0.00D
    Dim gp4_pos_uml_lv As Decimal = 0.00D
    Dim gp5_pos_uml_lv As Decimal = 0.00D
    Dim gpg_pos_uml_lv As Decimal = 0.00D
    Dim gp1_neg_uml_va As Decimal = 0.00D
    Dim gp2_neg_uml_va As Decimal = 0.00D
    Dim gp3_neg_uml_va As Decimal = 0.00D
    Dim gp4_neg_uml_va As Decimal = 0.00D
    Dim gp5_neg_uml_va As Decimal = 0.00D
    Dim gpg_neg_uml_va As Decimal = 0.00D
    Dim gp1_pos_uml_va As Decimal = 0.00D
    Dim gp2_pos_uml_va As Decimal = 0.00D
    Dim gp3_pos_uml_va As Decimal = 0.00D
    Dim gp4_pos_uml_va As Decimal = 0.00D
    Dim gp5_pos_uml_va As Decimal = 0.00D
    Dim gpg_pos_uml_va As Decimal = 0.00D
    Dim gp1_ang_dif_lv As Decimal = 0.00D
    Dim gp2_ang_dif_lv As Decimal = 0.00D
    Dim gp3_ang_dif_lv As Decimal = 0.00D
    Dim gp4_ang_dif_lv As Decimal = 0.00D
    Dim gp5_ang_dif_lv As Decimal = 0.00D
    Dim gpg_ang_dif_lv As Decimal = 0.00D
    Dim gp1_ang_dif_va As Decimal = 0.00D
    Dim gp2_ang_dif_va As Decimal = 0.00D
    Dim gp3_ang_dif_va As Decimal = 0.00D
    Dim gp4_ang_dif_va As Decimal = 0.00D
    Dim gp5_ang_dif_va As Decimal = 0.00D
    Dim gpg_ang_dif_va As Decimal = 0.00D
    Dim gp1_gp_kalk As Decimal = 0.00D
    Dim gp2_gp_kalk As Decimal = 0.00D
    Dim gp3_gp_kalk As Decimal = 0.00D
    Dim gp4_gp_kalk As Decimal = 0.00D
    Dim gp5_gp_kalk As Decimal = 0.00D
    Dim gpg_gp_kalk As Decimal = 0.00D
    Dim gp1_gp_ziel As Decimal = 0.00D
    Dim gp2_gp_ziel As Decimal = 0.00D
    Dim gp3_gp_ziel As Decimal = 0.00D
    Dim gp4_gp_ziel As Decimal = 0.00D
    Dim gp5_gp_ziel As Decimal = 0.00D
    Dim gpg_gp_ziel As Decimal = 0.00D
    Dim gp1_gp_va As Decimal = 0.00D
    Dim gp2_gp_va As Decimal = 0.00D
    Dim gp3_gp_va As Decimal = 0.00D
    Dim gp4_gp_va As Decimal = 0.00D
    Dim gp5_gp_va As Decimal = 0.00D
    Dim gpg_gp_va As Decimal = 0.00D

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Must run before the user works in the form: it sets the OZANZ grid's layout keys, restores
    ''' the saved settings and fills the project header. Any project lookup failure closes the form.
    ''' </summary>
    Private Sub L_HOLE_VG()

        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Try

            cmdKAVOR.Connection = cnnPGMKAIBS
            ' One KAVOR row per program and user holds the whole settings string in DRVOR.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete statements from the select above, so
            ' daKAVOR.Update can later write the row back; True names the parameters after the
            ' columns.
            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim ItemPointer As String = ""

            ' The row count of this fill decides whether a default settings row must be created
            ' and stored at once.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim NewKAVORRow As DataRow
                NewKAVORRow = dtKAVOR.NewRow

                ' Defaults are stored as key/value pairs in one string; "T" and "F" are the flags
                ' read back below. tsm_DYRE and tsm_SCHRIST are not written here and fall back to
                ' their empty-value defaults when read.
                GL.UFModule.PutItemID(ItemPointer, "tsm_TT", "T")
                GL.UFModule.PutItemID(ItemPointer, "GRAD", "8")
                GL.UFModule.PutItemID(ItemPointer, "OZANZ_ZH", "25")
                GL.UFModule.PutItemID(ItemPointer, "PDF_QUER", "F")
                GL.UFModule.PutItemID(ItemPointer, "SCHWARZ_WEISS", "F")
                GL.UFModule.PutItemID(ItemPointer, "EXART_EXCEL", "T")
                GL.UFModule.PutItemID(ItemPointer, "EXART_PDF", "F")

                GL.UFModule.PutItemID(ItemPointer, "SPLITTER_VER", "820")

                GL.UFModule.PutItemID(ItemPointer, "X_POS", "0")
                GL.UFModule.PutItemID(ItemPointer, "Y_POS", "0")
                GL.UFModule.PutItemID(ItemPointer, "ME_X", "1100")
                GL.UFModule.PutItemID(ItemPointer, "ME_Y", "800")
                GL.UFModule.PutItemID(ItemPointer, "MERKER_MAX", "F")

                NewKAVORRow("DRVOR") = ItemPointer
                NewKAVORRow("PROGRAMM") = Me.Name
                NewKAVORRow("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(NewKAVORRow)

                daKAVOR.Update(dtKAVOR)
            Else
                ' With an existing row, only the first row's DRVOR string is used.
                ItemPointer = dtKAVOR.Rows(0)("DRVOR")
            End If

            If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else

                ' Fallback size used when the stored size is unreadable or smaller than 200
                ' pixels. For example, a stored ME_X of 150 gives a width of 1280.
                Dim M_X As Integer = 1280
                Dim M_Y As Integer = 998


                Try
                    M_X = GL.iBSInt(GL.UFModule.GetItemID(ItemPointer, "ME_X"))
                    M_Y = GL.iBSInt(GL.UFModule.GetItemID(ItemPointer, "ME_Y"))

                    If M_X < 200 Then M_X = 1280
                    If M_Y < 200 Then M_Y = 998
                Catch ex As Exception
                    M_X = 1280
                    M_Y = 998
                End Try

                ' An X_POS of 0 means no saved position: the form is centred and Y_POS and the
                ' stored size are not applied.
                X_POS = GL.iBSInt(GL.UFModule.GetItemID(ItemPointer, "X_POS"))
                Y_POS = GL.iBSInt(GL.UFModule.GetItemID(ItemPointer, "Y_POS"))
                If X_POS = 0 Then
                    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, M_X, M_Y)
                End If
            End If

            'Bildschirm suchen / Prüfen
            Dim ich As Screen()
            Dim ichFound As Boolean
            Dim schirm As Screen

            Dim br As Integer
            Dim ho As Integer
            Dim wer As String

            ich = Screen.AllScreens
            ichFound = False
            wer = ""
            ' The stored position counts as off-screen only if it lies past the right or bottom
            ' edge of every screen of the desktop. For example, with two 1920x1080 screens side
            ' by side, X_POS 2500 lies on the second screen.
            For Each schirm In ich
                wer = wer & schirm.DeviceName
                br = schirm.Bounds.Width
                ho = schirm.Bounds.Height

                If X_POS <= schirm.Bounds.Right AndAlso Y_POS <= schirm.Bounds.Bottom Then
                    ichFound = True
                    Exit For
                End If
            Next
            If Not ichFound Then

                ' StartMerker is cleared only for the duration of the tsm_NORM click and then set
                ' back.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True

            End If



            ozanz_zh = GL.iBSInt(GL.UFModule.GetItemID(ItemPointer, "OZANZ_ZH"))
            If ozanz_zh = 0 Then ozanz_zh = 25


            ' The flag pattern used for each menu item: an empty value gives the item's default,
            ' "T" checks it and any other value unchecks it. The defaults are checked for tsm_TT,
            ' tsm_DYRE and tsm_EXART_EXCEL and unchecked for the others.
            If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else

                If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If


            If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else

                If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If


            If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "tsm_DYRE")) = "" Then
                tsm_DYRE.Checked = True
            Else

                If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "tsm_DYRE")) = "T" Then
                    tsm_DYRE.Checked = True
                Else
                    tsm_DYRE.Checked = False
                End If
            End If


            ' Values 9 to 12 select their menu item; "8", an empty value or anything else selects
            ' tsm_08. Only the matching item is set here; the others keep their designer state.
            If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False

            Else
                If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If


            ' ----------------------- zuletzt geöffneter Vorgang prüfen / merken
            If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False

            Else
                If GL.iBSStr(GL.UFModule.GetItemID(ItemPointer, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' The last opened item is reloaded through L_SCHRIST only when the stored flag
                    ' is exactly "T".
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If


        Catch ex As Exception
            ' An error while reading the settings is reported through GL.Fehlermeldung; the
            ' project header, numbering layout and colours are loaded all the same.
            Dim st As New StackTrace(True)
            Dim FM As New GL.Fehlermeldung(st, ex, False)
        Finally
            If Not cmdKAVOR Is Nothing Then cmdKAVOR.Dispose()
        End Try

        Dim cmdKABPRO As New OdbcCommand

        Try

            cmdKABPRO.Connection = cnnPGMKAIBS
            ' The project is looked up by the global PR_FIRMA and PROJEKT_NR; only the first
            ' matching row is used.
            cmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

            cmdKABPRO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR

            cmdKABPRO.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdKABPRO

            daKABPRO.Fill(dtKABPRO)
            Dim P_NR As String
            Dim S_BEZ As String
            Dim T_BEZ1 As String
            Dim T_BEZ2 As String

            If dtKABPRO.Rows.Count = 0 Then
                ' ASKText is filled with keyed entries: T0 to T5 are the message lines and B0 to
                ' B5 the button captions, here a single OK. The message names the project from
                ' dtKAUSER rather than from PROJEKT_NR.
                ASKText = ""
                GL.PutItemID(ASKText, "T0", "Projekt " & GL.iBSStr((dtKAUSER.Rows(0)("PROJEKT"))) & " nicht gefunden!")
                GL.PutItemID(ASKText, "T1", "")
                GL.PutItemID(ASKText, "T2", "")
                GL.PutItemID(ASKText, "T3", "")
                GL.PutItemID(ASKText, "T4", "")
                GL.PutItemID(ASKText, "T5", "")
                GL.PutItemID(ASKText, "B0", "OK")
                GL.PutItemID(ASKText, "B1", "")
                GL.PutItemID(ASKText, "B2", "")
                GL.PutItemID(ASKText, "B3", "")
                GL.PutItemID(ASKText, "B4", "")
                GL.PutItemID(ASKText, "B5", "")
                GL.PutItemID(ASKText, "BI", "F")

                DollarStatus = 0
                BAR_Subs.ASK()
                ' Leaving here skips the header text and colour setup below.
                Me.Close()
                Exit Sub
            End If

            P_NR = GL.iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
            S_BEZ = GL.iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            T_BEZ1 = GL.iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
            T_BEZ2 = GL.iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim

            ' The header joins as many name parts as are present. For example, NUMMER "4711",
            ' KUBEZ1 "Bau", KUBEZ2 "Nord" and an empty KUBEZ3 give "4711 - Bau - Nord".
            If T_BEZ2 <> "" Then
                A_PROJEKT.Text = P_NR & " - " & S_BEZ & " - " & T_BEZ1 & " - " & T_BEZ2
            ElseIf T_BEZ1 <> "" Then
                A_PROJEKT.Text = P_NR & " - " & S_BEZ & " - " & T_BEZ1
            Else
                A_PROJEKT.Text = P_NR & " - " & S_BEZ
            End If

            ' Digit counts per numbering level (S5 down to S1, position, index) are copied into
            ' globals for use outside this method.
            G_OZST5 = GL.iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
            G_OZST4 = GL.iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
            G_OZST3 = GL.iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
            G_OZST2 = GL.iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
            G_OZST1 = GL.iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))

            G_OZPOS = GL.iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
            G_OZIND = GL.iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New GL.Fehlermeldung(st, ex, False)
            ' Any error in the project lookup closes the form without applying the colours.
            Me.Close()
            Exit Sub
        Finally
            If Not cmdKABPRO Is Nothing Then cmdKABPRO.Dispose()
        End Try

        ' Header, counter and function-key colours come from the global colour settings.
        A_PROJEKT.Appearance.ForeColor = BAR_Global.FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = BAR_Global.FARBE_PRO_H
        ANZ_OZ.ForeColor = BAR_Global.FARBE_HIL_V
        ANZ_OZ.BackColor = BAR_Global.FARBE_HIL_H

        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H

        F8.ForeColor = BAR_Global.F8_FARBE_V
        F8.BackColor = BAR_Global.F8_FARBE_H


    End Sub

    ''' <summary>
    ''' Writes the current window and menu state into the user's existing KAVOR row. If L_HOLE_VG
    ''' never created that row, Rows(0) throws and the catch shows the write-error message.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Try

            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)


            Dim ItemPointer As String = ""
            ItemPointer = dtKAVOR.Rows(0)("DRVOR")
            Dim NewKAVORRow As DataRow
            ' The fetched row is edited in place, so daKAVOR.Update sends it through the generated
            ' update command.
            NewKAVORRow = dtKAVOR.Rows(0)


            If Me.WindowState = FormWindowState.Maximized Then
                GL.UFModule.PutItemID(ItemPointer, "MERKER_MAX", "T")
            Else
                GL.UFModule.PutItemID(ItemPointer, "MERKER_MAX", "F")
            End If

            ' A minimized window's own location is not where it should reopen, so its
            ' RestoreBounds location is saved instead.
            Dim lage As System.Drawing.Point = If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds.Location, Me.Location)
            GL.UFModule.PutItemID(ItemPointer, "X_POS", lage.X)
            GL.UFModule.PutItemID(ItemPointer, "Y_POS", lage.Y)
            ' Width and height are stored even when maximized; on the next start MERKER_MAX "T"
            ' maximizes the form and these values are not applied.
            GL.UFModule.PutItemID(ItemPointer, "ME_X", Me.Width)
            GL.UFModule.PutItemID(ItemPointer, "ME_Y", Me.Height)

            If tsm_SCHRIST.Checked = True Then
                GL.UFModule.PutItemID(ItemPointer, "tsm_SCHRIST", "T")
            Else
                GL.UFModule.PutItemID(ItemPointer, "tsm_SCHRIST", "F")
            End If

            If tsm_TT.Checked = True Then
                GL.UFModule.PutItemID(ItemPointer, "tsm_TT", "T")
            Else
                GL.UFModule.PutItemID(ItemPointer, "tsm_TT", "F")
            End If

            If tsm_DYRE.Checked = True Then
                GL.UFModule.PutItemID(ItemPointer, "tsm_DYRE", "T")
            Else
                GL.UFModule.PutItemID(ItemPointer, "tsm_DYRE", "F")
            End If

            If tsm_QUER.Checked = True Then
                GL.UFModule.PutItemID(ItemPointer, "PDF_QUER", "T")
            Else
                GL.UFModule.PutItemID(ItemPointer, "PDF_QUER", "F")
            End If

            If tsm_09.Checked = True Then
                GL.UFModule.PutItemID(ItemPointer, "GRAD", "9")
            ElseIf tsm_10.Checked = True Then
                GL.UFModule.PutItemID(ItemPointer, "GRAD", "10")
            ElseIf tsm_11.Checked = True Then
                GL.UFModule.PutItemID(ItemPointer, "GRAD", "11")
            ElseIf tsm_12.Checked = True Then
                GL.UFModule.PutItemID(ItemPointer, "GRAD", "12")
            Else
                GL.UFModule.PutItemID(ItemPointer, "GRAD", "8")
            End If

            Try
                ' With no active grid row, ActiveRow is Nothing, the exception is swallowed and
                ' the previously stored OZANZ_ZH stays in the string.
                GL.UFModule.PutItemID(ItemPointer, "OZANZ_ZH", GL.iBSInt(OZANZ.ActiveRow.Height))
            Catch ex As Exception

            End Try

            If tsm_EXART_EXCEL.Checked = True Then
                GL.UFModule.PutItemID(ItemPointer, "EXART_EXCEL", "T")
            Else
                GL.UFModule.PutItemID(ItemPointer, "EXART_EXCEL", "F")
            End If

            If tsm_SW.Checked = True Then
                GL.UFModule.PutItemID(ItemPointer, "SCHWARZ_WEISS", "T")
            Else
                GL.UFModule.PutItemID(ItemPointer, "SCHWARZ_WEISS", "F")
            End If

            If tsm_EXART_PDF.Checked = True Then
                GL.UFModule.PutItemID(ItemPointer, "EXART_PDF", "T")
            Else
                GL.UFModule.PutItemID(ItemPointer, "EXART_PDF", "F")
            End If

            NewKAVORRow("DRVOR") = ItemPointer
            ' PROGRAMM and BENUTZER are set to the values the row was selected by, leaving the key
            ' columns unchanged.
            NewKAVORRow("PROGRAMM") = Me.Name
            NewKAVORRow("BENUTZER") = AppVar.BENUTZER


            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Benutzervorgaben")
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
            BAR_Subs.ASK()
        Finally
            If Not cmdKAVOR Is Nothing Then cmdKAVOR.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' F7 briefly flashes in its pressed colour for 100 ms, then the settings are saved. Saving has
    ''' to come before Dispose because L_SETZE_VG reads the menu items, the grid and the window
    ''' bounds.
    ''' </summary>
    Private Sub KABOP220_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        F7.BackColor = BAR_Global.F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)

        F7.BackColor = BAR_Global.F7_FARBE_H
        L_SETZE_VG()
        Me.Dispose()
        ' The connections are fields of this form and are closed after it is disposed.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()


    End Sub

    Private Sub KABOP220_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
    End Sub

    Private Sub KABOP220_Layout(sender As Object, e As LayoutEventArgs) Handles MyBase.Layout
    End Sub

    ''' <summary>
    ''' Only clears StartMerker on the first paint; later paints change nothing.
    ''' </summary>
    Private Sub KABOP220_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        If StartMerker Then
            StartMerker = False
        End If
    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click

        ' Starts the Windows calculator as a separate process; it is not tied to the form's
        ' lifetime.
        System.Diagnostics.Process.Start("calc.exe")

    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        ' Opens the calculator through the shared RECHNER routine, unlike the context-menu entry,
        ' which starts calc.exe directly.
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click

        ' Passes the whole form to GL.HardCopy.
        GL.HardCopy(Me)

    End Sub

    ''' <summary>
    ''' Flashes F7 like the close handler does, then closes the form, which runs FormClosed and so
    ''' saves the settings.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = BAR_Global.F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)

        F7.BackColor = BAR_Global.F7_FARBE_H


        Me.Close()
    End Sub

End Class
