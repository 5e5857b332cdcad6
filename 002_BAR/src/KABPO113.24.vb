' Restores one user's saved settings for this form from the KAVOR table and applies them to the
' window, menus, splitters, fonts and display controls, then loads a list of ten recent projects.
' Each KAVOR row holds all its settings in one DRVOR string: PutItemID writes entries into that
' string and GetItemID reads them back by key. When no row exists yet, a row with defaults is
' inserted first and those defaults are applied at once. The form's own row is selected by form
' name and user, and the recent-project row by the fixed program name KABEK218 and the user. Both
' reads share one command, one data adapter and one table, so the second query replaces the first
' in all three. A failure in the settings part is reported and the method goes on, while a failure
' in the project part ends the method before L_HOLE_PR and the colour assignments.
Imports VB = Microsoft.VisualBasic
Imports CYLARIA.ENTW.iBS
Imports iBSGLModule
Imports GL
Imports CYLARIA.ENTW.iBSCONTROLS
Imports Infragistics.Win.UltraWinGrid
Partial Class KABPO113

    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Works in two database phases that use the same command object. The first phase loads or
    ''' creates this form's KAVOR row and copies each key of its DRVOR string onto a control or
    ''' field. The second phase does the same for the KABEK218 row, which holds the recent projects.
    ''' On the normal path, and after an exception in the first phase, L_HOLE_PR runs last and the
    ''' colour fields are applied to the project and hint controls.
    ''' </summary>
    Private Sub L_HOLE_VG()

        'Vorgaben aus Datenbank lesen !

        iBS_SetStatusText("Lesen der Benutzervorgaben...")
        ' Refresh repaints the form at once, so the status text is visible before the database
        ' reads below block the UI thread.
        Refresh()

        ' The six display controls OZANZ, ROANZ, REANZ, DRANZ, TXANZ and FIANZ each receive the
        ' same six values: company, this form's name as program, user, the layout name STANDARD,
        ' the connection string and the layout-management flag. Adding another such control means
        ' repeating all six assignments for it.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ROANZ.iBSFirma = AppVar.FIRMA
        ROANZ.iBSProgramm = Name
        ROANZ.iBSBenutzer = AppVar.BENUTZER
        ROANZ.iBSLayoutName = "STANDARD"
        ROANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        ROANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        REANZ.iBSFirma = AppVar.FIRMA
        REANZ.iBSProgramm = Name
        REANZ.iBSBenutzer = AppVar.BENUTZER
        REANZ.iBSLayoutName = "STANDARD"
        REANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        REANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        TXANZ.iBSFirma = AppVar.FIRMA
        TXANZ.iBSProgramm = Name
        TXANZ.iBSBenutzer = AppVar.BENUTZER
        TXANZ.iBSLayoutName = "STANDARD"
        TXANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        TXANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        FIANZ.iBSFirma = AppVar.FIRMA
        FIANZ.iBSProgramm = Name
        FIANZ.iBSBenutzer = AppVar.BENUTZER
        FIANZ.iBSLayoutName = "STANDARD"
        FIANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        FIANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ' The command is created outside both Try blocks so that the second block's Finally can
        ' dispose it. The first block does not dispose it.
        Dim cmd As New Odbc.OdbcCommand

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the "?" placeholders by position, not by name. PROGRAMM must therefore be
            ' added before BENUTZER, in the same order as the placeholders in the WHERE clause.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            ' Clearing first keeps rows left from an earlier call out of the table before the new
            ' Fill.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' OdbcCommandBuilder derives insert, update and delete from the SELECT above. Update
            ' and delete generation needs a key or unique column in KAVOR. Without one, the Get
            ' call throws and the outer Catch skips the remaining settings.
            Dim CB As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = CB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = CB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = CB.GetDeleteCommand(True)

            Dim DR_VOR As String = ""
            ' Fill returns the number of rows it added to or refreshed in dtKAVOR. A result of 0
            ' means there is no KAVOR row for this form and user, for example on a user's first
            ' start, and a default row is built. Any other result makes the code read DRVOR from
            ' the first row of the table.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                ' NewRow takes the column layout that the preceding Fill loaded, so DRVOR,
                ' PROGRAMM and BENUTZER must exist as columns in KAVOR.
                Dim NEW_KAVOR As DataRow = dtKAVOR.NewRow

                ' Only the keys written here get a stored default. Keys such as SCHRITT, FETT or
                ' tsm_RF are absent from a new row, and the code below handles each such case in
                ' its branch for an empty value. The colour default 240 matches the fallback
                ' applied further down.
                Call PutItemID(DR_VOR, "PO113_HR", "240")
                Call PutItemID(DR_VOR, "PO113_HG", "240")
                Call PutItemID(DR_VOR, "PO113_HB", "240")

                Call PutItemID(DR_VOR, "tsdd_RF", "0")
                Call PutItemID(DR_VOR, "tsm_TT", "T")

                Call PutItemID(DR_VOR, "FONT", "Font 10")
                Call PutItemID(DR_VOR, "GRAD", "8")
                Call PutItemID(DR_VOR, "DRANZ_ZH", "25")
                Call PutItemID(DR_VOR, "PDF_QUER", "F")
                Call PutItemID(DR_VOR, "SCHWARZ_WEISS", "F")
                Call PutItemID(DR_VOR, "EXART_EXCEL", "T")
                Call PutItemID(DR_VOR, "EXART_PDF", "F")
                Call PutItemID(DR_VOR, "SPLITTER_VRE", "600")
                Call PutItemID(DR_VOR, "SPLITTER_VER", "360")
                Call PutItemID(DR_VOR, "SPLITTER_HLI", "560")
                Call PutItemID(DR_VOR, "SPLITTER_HL2", "160")

                Call PutItemID(DR_VOR, "REF_ALL", "F")
                Call PutItemID(DR_VOR, "Mit_EPF", "T")

                ' The stored defaults give a 1280 x 1024 window at 0,0 with MERKER_MAX "T", so a
                ' new user's window starts maximized.
                Call PutItemID(DR_VOR, "X_POS", "0")
                Call PutItemID(DR_VOR, "Y_POS", "0")
                Call PutItemID(DR_VOR, "ME_X", "1280")
                Call PutItemID(DR_VOR, "ME_Y", "1024")
                Call PutItemID(DR_VOR, "MERKER_MAX", "T")

                NEW_KAVOR.Item("DRVOR") = DR_VOR
                NEW_KAVOR.Item("PROGRAMM") = Me.Name
                NEW_KAVOR.Item("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(NEW_KAVOR)
                ' Update sends the added row through the InsertCommand generated above. Without
                ' that command the insert could not be written.
                daKAVOR.Update(dtKAVOR)

            Else

                ' If several rows match form and user, only the first row's DRVOR is used.
                DR_VOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            Dim Merker_Max As String
            Merker_Max = iBSStr(GetItemID(DR_VOR, "MERKER_MAX")).Trim

            ' Only the trimmed value "T" maximizes here. Any other value restores the stored size
            ' and position.
            If Merker_Max = "T" Then
                WindowState = FormWindowState.Maximized
            Else
                ' 1280 x 1024 is the fallback size for values below 200 and for an exception while
                ' they are read. For example, ME_X "150" and ME_Y "900" give a width of 1280 and a
                ' height of 900.
                Dim me_x, me_y As Integer
                me_x = 1280
                me_y = 1024

                Try

                    me_x = iBSInt(GetItemID(DR_VOR, "ME_X"))
                    me_y = iBSInt(GetItemID(DR_VOR, "ME_Y"))

                    If me_x < 200 Then me_x = 1280
                    If me_y < 200 Then me_y = 1024

                Catch ex As Exception
                    me_x = 1280
                    me_y = 1024
                End Try

                ' X_POS and Y_POS are read outside the inner Try. An exception here therefore goes
                ' to the outer Catch, and every later setting is skipped.
                X_POS = iBSInt(GetItemID(DR_VOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DR_VOR, "Y_POS"))
                SetDesktopBounds(X_POS, Y_POS, me_x, me_y)
            End If

            ' An empty MERKER_MAX also maximizes the window. The Else branch above has already set
            ' the stored bounds in that case, so they become the restore size once the window is
            ' taken out of maximized state.
            If iBSStr(GetItemID(DR_VOR, "MERKER_MAX")).Trim = "" Then
                WindowState = FormWindowState.Maximized
            End If

            Dim screens As Screen()
            screens = Screen.AllScreens()
            Dim offscreen As Boolean = True
            Dim screenname As String = ""

            ' The loop stops at the first screen whose right edge is not left of X_POS and whose
            ' bottom edge is not above Y_POS. Only if no screen matches is tsm_NORM clicked. X_POS
            ' and Y_POS are assigned only in the non-maximized branch, so when MERKER_MAX is "T"
            ' they keep their earlier values.
            For Each scr As Screen In screens

                screenname = screenname + scr.DeviceName
                Dim width As Integer = scr.Bounds.Right
                Dim heigth As Integer = scr.Bounds.Bottom

                If X_POS <= width And Y_POS <= heigth Then
                    offscreen = True
                    Exit For
                End If
                offscreen = False
                'Else lassen wir es auf volle groesse

            Next
            ' StartMerker is False only while the tsm_NORM click is simulated and is True
            ' afterwards, whatever value it had before. For example, with a single screen of 1920
            ' x 1080 and X_POS 2500, no screen matches and the click runs.
            If offscreen = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' SCHRITT has no stored default, so a new row supplies no value for it here. Whatever
            ' iBSInt returns for the missing entry is assigned as is.
            SCHRITT.Value = iBSInt(GetItemID(DR_VOR, "SCHRITT"))

            ' Most menu flags below follow one pattern: an empty value sets the default state, "T"
            ' checks the item, and any other text unchecks it. The defaults differ from flag to
            ' flag, so each empty-value branch must be kept as it is. In this stretch the values
            ' are compared without Trim, so a stored "T " with a trailing space counts as
            ' unchecked.
            If iBSStr(GetItemID(DR_VOR, "CB_SCHRITT")) = "" Then
                CB_SCHRITT.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "CB_SCHRITT")) = "T" Then
                    CB_SCHRITT.Checked = True
                Else
                    CB_SCHRITT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False

            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_SCHRIST")) = "T" Then

                    tsm_SCHRIST.Checked = True
                    ' L_SCHRIST runs only when the stored flag is "T". Checking the item in any
                    ' other way does not run it here.
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_TON")) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If
            End If

            ' TXANZ_HINWEIS is one of the flags that defaults to checked when no value is stored.
            If iBSStr(GetItemID(DR_VOR, "TXANZ_HINWEIS")) = "" Then
                tsm_TXANZ_HINWEIS.Checked = True
            Else
                If iBSStr(GetItemID(DR_VOR, "TXANZ_HINWEIS")) = "T" Then
                    tsm_TXANZ_HINWEIS.Checked = True

                Else
                    tsm_TXANZ_HINWEIS.Checked = False
                End If
            End If

            ' 0 can mean either a stored 0 or a value that iBSInt could not turn into a number. In
            ' both cases the line-height value falls back to 25.
            ozanz_zh = iBSInt(GetItemID(DR_VOR, "OZANZ_ZH"))
            If ozanz_zh = 0 Then ozanz_zh = 25

            ' This export column flag also defaults to checked. The other tsm_EX_POS_ flags below
            ' default to unchecked.
            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_LV_MEN")) = "" Then
                tsm_EX_POS_LV_MEN.Checked = True
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_LV_MEN")) = "T" Then
                    tsm_EX_POS_LV_MEN.Checked = True

                Else
                    tsm_EX_POS_LV_MEN.Checked = False
                End If
            End If


            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_VA_MEN")) = "" Then
                tsm_EX_POS_VA_MEN.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_VA_MEN")) = "T" Then
                    tsm_EX_POS_VA_MEN.Checked = True
                Else
                    tsm_EX_POS_VA_MEN.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_FA_MEN")) = "" Then
                tsm_EX_POS_FA_MEN.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_FA_MEN")) = "T" Then
                    tsm_EX_POS_FA_MEN.Checked = True
                Else
                    tsm_EX_POS_FA_MEN.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_FA_MEN_0")) = "" Then
                tsm_EX_POS_FA_MEN_0.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_FA_MEN_0")) = "T" Then
                    tsm_EX_POS_FA_MEN_0.Checked = True
                Else
                    tsm_EX_POS_FA_MEN_0.Checked = False
                End If
            End If


            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_ME____")) = "" Then
                tsm_EX_POS_ME____.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_ME____")) = "T" Then
                    tsm_EX_POS_ME____.Checked = True
                Else
                    tsm_EX_POS_ME____.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_POSART")) = "" Then
                tsm_EX_POS_POSART.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_POSART")) = "T" Then
                    tsm_EX_POS_POSART.Checked = True
                Else
                    tsm_EX_POS_POSART.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_KT20ST")) = "" Then
                tsm_EX_POS_KT20ST.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_KT20ST")) = "T" Then
                    tsm_EX_POS_KT20ST.Checked = True
                Else
                    tsm_EX_POS_KT20ST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_KT20ST_O")) = "" Then
                tsm_EX_POS_KT20ST_O.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_KT20ST_O")) = "T" Then
                    tsm_EX_POS_KT20ST_O.Checked = True
                Else
                    tsm_EX_POS_KT20ST_O.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_KT")) = "" Then
                tsm_EX_POS_KT.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_KT")) = "T" Then
                    tsm_EX_POS_KT.Checked = True
                Else
                    tsm_EX_POS_KT.Checked = False
                End If
            End If


            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_KT40ST")) = "" Then
                tsm_EX_POS_KT40ST.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_KT40ST")) = "T" Then
                    tsm_EX_POS_KT40ST.Checked = True
                Else
                    tsm_EX_POS_KT40ST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_KT40ST_O")) = "" Then
                tsm_EX_POS_KT40ST_O.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_KT40ST_O")) = "T" Then
                    tsm_EX_POS_KT40ST_O.Checked = True
                Else
                    tsm_EX_POS_KT40ST_O.Checked = False
                End If
            End If

            ' The stored key is "tsm_EX_POS_LT" without the trailing underscores of the control
            ' name tsm_EX_POS_LT____, while for tsm_EX_POS_ME____ the key equals the control name.
            ' Code that writes these settings must use exactly the same keys.
            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_LT")) = "" Then
                tsm_EX_POS_LT____.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_LT")) = "T" Then
                    tsm_EX_POS_LT____.Checked = True
                Else
                    tsm_EX_POS_LT____.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_EP_KAL")) = "" Then
                tsm_EX_POS_EP_KAL.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_EP_KAL")) = "T" Then
                    tsm_EX_POS_EP_KAL.Checked = True
                Else
                    tsm_EX_POS_EP_KAL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_EP_KOS")) = "" Then
                tsm_EX_POS_EP_KOS.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_EP_KOS")) = "T" Then
                    tsm_EX_POS_EP_KOS.Checked = True
                Else
                    tsm_EX_POS_EP_KOS.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_KALKOS")) = "" Then
                tsm_EX_POS_KALKOS.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_KALKOS")) = "T" Then
                    tsm_EX_POS_KALKOS.Checked = True
                Else
                    tsm_EX_POS_KALKOS.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_EP_ZIL")) = "" Then
                tsm_EX_POS_EP_ZIL.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_EP_ZIL")) = "T" Then
                    tsm_EX_POS_EP_ZIL.Checked = True
                Else
                    tsm_EX_POS_EP_ZIL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_EP_FAK")) = "" Then
                tsm_EX_POS_EP_FAK.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_EP_FAK")) = "T" Then
                    tsm_EX_POS_EP_FAK.Checked = True
                Else
                    tsm_EX_POS_EP_FAK.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_NACHLA")) = "" Then
                tsm_EX_POS_NACHLA.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_NACHLA")) = "T" Then
                    tsm_EX_POS_NACHLA.Checked = True
                Else
                    tsm_EX_POS_NACHLA.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_STDVOR")) = "" Then
                tsm_EX_POS_STDVOR.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_EX_POS_STDVOR")) = "T" Then
                    tsm_EX_POS_STDVOR.Checked = True
                Else
                    tsm_EX_POS_STDVOR.Checked = False
                End If
            End If

            ' An empty value checks tsm_RTF_XX, and each of the eight codes from A09 to C12 checks
            ' its matching Arial or Courier item. An unknown code checks nothing. No branch
            ' unchecks the other items, so they keep the state they already had.
            If iBSStr(GetItemID(DR_VOR, "tsm_RTF")) = "" Then
                tsm_RTF_XX.Checked = True
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_RTF")) = "A09" Then
                    tsm_RTF_ARIAL_09.Checked = True
                ElseIf iBSStr(GetItemID(DR_VOR, "tsm_RTF")) = "A10" Then
                    tsm_RTF_ARIAL_10.Checked = True
                ElseIf iBSStr(GetItemID(DR_VOR, "tsm_RTF")) = "A11" Then
                    tsm_RTF_ARIAL_11.Checked = True
                ElseIf iBSStr(GetItemID(DR_VOR, "tsm_RTF")) = "A12" Then
                    tsm_RTF_ARIAL_12.Checked = True
                ElseIf iBSStr(GetItemID(DR_VOR, "tsm_RTF")) = "C09" Then
                    tsm_RTF_COURIER_09.Checked = True
                ElseIf iBSStr(GetItemID(DR_VOR, "tsm_RTF")) = "C10" Then
                    tsm_RTF_COURIER_10.Checked = True
                ElseIf iBSStr(GetItemID(DR_VOR, "tsm_RTF")) = "C11" Then
                    tsm_RTF_COURIER_11.Checked = True
                ElseIf iBSStr(GetItemID(DR_VOR, "tsm_RTF")) = "C12" Then
                    tsm_RTF_COURIER_12.Checked = True

                End If
            End If

            ' The last OZ position is restored only if it was saved for the project that is open
            ' now. For any other project OZZuLetzt keeps its current value.
            Dim PrZuLetzt As String = iBSStr(GetItemID(DR_VOR, "PRZuLetzt")).Trim
            If PrZuLetzt = PROJEKT_NR Then
                OZZuLetzt = iBSStr(GetItemID(DR_VOR, "OZZuLetzt"))
            End If

            If iBSStr(GetItemID(DR_VOR, "tsb_EXPAND")) = "" Then
                tsb_EXPAND.CheckState = CheckState.Checked
            Else
                If iBSStr(GetItemID(DR_VOR, "tsb_EXPAND")) = "T" Then
                    tsb_EXPAND.CheckState = CheckState.Checked
                Else
                    tsb_EXPAND.CheckState = CheckState.Unchecked
                End If
            End If

            '******************************************

            If iBSStr(GetItemID(DR_VOR, "tsm_POLI")) = "" Then
                tsm_POLI.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_POLI")) = "T" Then
                    tsm_POLI.Checked = True
                Else
                    tsm_POLI.Checked = False
                End If
            End If

            ' An empty value, or any value other than "1" and "2", leaves both tsm_POLI_1 and
            ' tsm_POLI_2 as they are. "1" and "2" each check one item and uncheck the other.
            If iBSStr(GetItemID(DR_VOR, "tsm_POLI_X")) = "" Then

            ElseIf iBSStr(GetItemID(DR_VOR, "tsm_POLI_X")) = "1" Then
                tsm_POLI_1.Checked = True
                tsm_POLI_2.Checked = False
            ElseIf iBSStr(GetItemID(DR_VOR, "tsm_POLI_X")) = "2" Then
                tsm_POLI_1.Checked = False
                tsm_POLI_2.Checked = True
            End If

            '******************************************

            If iBSStr(GetItemID(DR_VOR, "tsm_KABLT113")) = "" Then
                tsm_KABLT113.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_KABLT113")) = "T" Then
                    tsm_KABLT113.Checked = True
                Else
                    tsm_KABLT113.Checked = False
                End If
            End If

            ' "1" and "2" select tsm_RF_1 and tsm_RF_2. Empty and every other value, including the
            ' stored default "0", select tsm_RF_0. As with the RTF items, the items that are not
            ' chosen are not unchecked here.
            If iBSStr(GetItemID(DR_VOR, "tsdd_RF")) = "" Then
                tsdd_RF_0.Checked = True
            Else
                If iBSStr(GetItemID(DR_VOR, "tsdd_RF")) = "1" Then
                    tsdd_RF_1.Checked = True
                ElseIf iBSStr(GetItemID(DR_VOR, "tsdd_RF")) = "2" Then
                    tsdd_RF_2.Checked = True

                Else
                    tsdd_RF_0.Checked = True

                End If
            End If

            ' Each colour component is read from its own key, so the three can be changed
            ' separately.
            PO113_HR = iBSInt(GetItemID(DR_VOR, "PO113_HR"))
            If PO113_HR = 0 Then PO113_HR = 240
            PO113_HG = iBSInt(GetItemID(DR_VOR, "PO113_HG"))
            If PO113_HG = 0 Then PO113_HG = 240
            PO113_HB = iBSInt(GetItemID(DR_VOR, "PO113_HB"))
            If PO113_HB = 0 Then PO113_HB = 240

            ' Color.FromArgb throws for a component outside 0 to 255. The outer Catch then reports
            ' it, and the settings after this line are not applied: no splitters or fonts. A
            ' stored 0 becomes 240, giving 240,240,240.
            Me.BackColor = Color.FromArgb(255, PO113_HR, PO113_HG, PO113_HB)

            If iBSStr(GetItemID(DR_VOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_SF_MENGE")) = "" Then
                tsm_SF_MENGE.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_SF_MENGE")) = "T" Then
                    tsm_SF_MENGE.Checked = True
                Else
                    tsm_SF_MENGE.Checked = False
                End If
            End If

            ' The quantity label and field are only hidden here, never made visible. When the flag
            ' is checked they keep their designer visibility.
            If tsm_SF_MENGE.Checked = False Then
                LB_SF_MENGE.Visible = False
                SF_MENGE.Visible = False
            End If

            ' From here on, most checks trim the stored value before comparing it. REF_ALL,
            ' Mit_EPF and Mit_EPZ have no separate empty branch, because only "T" checks them and
            ' empty means unchecked.
            If iBSStr(GetItemID(DR_VOR, "REF_ALL")).Trim = "T" Then
                tsm_REF_ALL.Checked = True
            Else
                tsm_REF_ALL.Checked = False
            End If

            If iBSStr(GetItemID(DR_VOR, "Mit_EPF")).Trim = "T" Then
                tsm_EPF.Checked = True
            Else
                tsm_EPF.Checked = False
            End If

            If iBSStr(GetItemID(DR_VOR, "Mit_EPZ")).Trim = "T" Then
                tsm_EPZ.Checked = True
            Else
                tsm_EPZ.Checked = False
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_REF_AUS")) = "" Then
                tsm_REF_AUS.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_REF_AUS")).Trim = "T" Then
                    tsm_REF_AUS.Checked = True
                Else
                    tsm_REF_AUS.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_LEPO")) = "" Then
                tsm_LEPO.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_LEPO")).Trim = "T" Then
                    tsm_LEPO.Checked = True
                Else
                    tsm_LEPO.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_REF_KT")) = "" Then
                tsm_REF_KT.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_REF_KT")).Trim = "T" Then
                    tsm_REF_KT.Checked = True
                Else
                    tsm_REF_KT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_ME_GR")) = "" Then
                tsm_ME_GR.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_ME_GR")).Trim = "T" Then
                    tsm_ME_GR.Checked = True
                Else
                    tsm_ME_GR.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_ME_KL")) = "" Then
                tsm_ME_KL.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_ME_KL")).Trim = "T" Then
                    tsm_ME_KL.Checked = True
                Else
                    tsm_ME_KL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_ME_WE")) = "" Then
                tsm_ME_WE.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_ME_WE")).Trim = "T" Then
                    tsm_ME_WE.Checked = True
                Else
                    tsm_ME_WE.Checked = False
                End If
            End If

            ' This works like ozanz_zh: a value of 0 from iBSInt becomes 25, which is also the
            ' stored default for DRANZ_ZH.
            dranz_zh = iBSInt(GetItemID(DR_VOR, "DRANZ_ZH"))
            If dranz_zh = 0 Then dranz_zh = 25

            If iBSStr(GetItemID(DR_VOR, "PDF_QUER")).Trim = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "PDF_QUER")).Trim = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' "9" to "12" check the matching size item. Every other value checks tsm_08, and that
            ' includes the stored default "8" and an empty value.
            If iBSStr(GetItemID(DR_VOR, "GRAD")).Trim = "9" Then
                tsm_09.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "GRAD")).Trim = "10" Then
                tsm_10.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "GRAD")).Trim = "11" Then
                tsm_11.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "GRAD")).Trim = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            If iBSStr(GetItemID(DR_VOR, "SCHWARZ_WEISS")).Trim = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "SCHWARZ_WEISS")).Trim = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            ' Excel export defaults to on and PDF export to off. The two flags are read
            ' separately, so stored values can have both on or both off.
            If iBSStr(GetItemID(DR_VOR, "EXART_EXCEL")).Trim = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(DR_VOR, "EXART_EXCEL")).Trim = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "EXART_PDF")).Trim = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "EXART_PDF")).Trim = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            ' "215" checks tsm_215 and unchecks tsm_220. Any other non-empty value does the
            ' reverse. An empty value only checks tsm_220 and leaves tsm_215 as it is.
            If iBSStr(GetItemID(DR_VOR, "KALKULATION")).Trim = "" Then
                tsm_220.Checked = True
            Else
                If iBSStr(GetItemID(DR_VOR, "KALKULATION")).Trim = "215" Then
                    tsm_215.Checked = True
                    tsm_220.Checked = False

                Else
                    tsm_220.Checked = True
                    tsm_215.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_OZANZ_LV")).Trim = "" Then
                tsm_OZANZ_LV.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_OZANZ_LV")).Trim = "T" Then
                    tsm_OZANZ_LV.Checked = True
                Else
                    tsm_OZANZ_LV.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_OZANZ_EP")).Trim = "" Then
                tsm_OZANZ_EP.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_OZANZ_EP")).Trim = "T" Then
                    tsm_OZANZ_EP.Checked = True
                Else
                    tsm_OZANZ_EP.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_KEIHT")).Trim = "" Then
                tsm_KEIHT.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_KEIHT")).Trim = "T" Then
                    tsm_KEIHT.Checked = True
                Else
                    tsm_KEIHT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_SCHRITT")).Trim = "" Then
                tsm_SCHRITT.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_SCHRITT")).Trim = "T" Then
                    tsm_SCHRITT.Checked = True
                Else
                    tsm_SCHRITT.Checked = False
                End If
            End If

            ' StartMerker is held True while tscb_POLI's Text is changed and is then restored to
            ' its earlier value. Code that checks StartMerker during these changes therefore sees
            ' True. "Standard" and unknown names leave the Text and colour of the combo box
            ' unchanged.
            Dim merker As Boolean
            merker = StartMerker
            StartMerker = True
            If iBSStr(GetItemID(DR_VOR, "POLI_Farbe")).Trim = "Standard" Then
            ElseIf iBSStr(GetItemID(DR_VOR, "POLI_Farbe")).Trim = "Gelb" Then
                tscb_POLI.Text = "Gelb"
                tscb_POLI.BackColor = Color.Yellow
            ElseIf iBSStr(GetItemID(DR_VOR, "POLI_Farbe")).Trim = "Grün" Then
                tscb_POLI.Text = "Grün"
                tscb_POLI.BackColor = Color.LightGreen
            ElseIf iBSStr(GetItemID(DR_VOR, "POLI_Farbe")).Trim = "Rot" Then
                tscb_POLI.Text = "Rot"
                tscb_POLI.BackColor = Color.Red
            ElseIf iBSStr(GetItemID(DR_VOR, "POLI_Farbe")).Trim = "Blau" Then
                tscb_POLI.Text = "Blau"
                tscb_POLI.BackColor = Color.LightBlue
            ElseIf iBSStr(GetItemID(DR_VOR, "POLI_Farbe")).Trim = "Dunkelrot" Then
                tscb_POLI.Text = "Dunkelrot"
                tscb_POLI.BackColor = Color.Firebrick
            ElseIf iBSStr(GetItemID(DR_VOR, "POLI_Farbe")).Trim = "Beige" Then
                tscb_POLI.Text = "Beige"
                tscb_POLI.BackColor = Color.PeachPuff

            End If
            StartMerker = merker

            ' The four splitters are read in the fixed order VER, HLI, HL2, VRE, and a value of 0
            ' falls back to the default listed beside each one. If any read or assignment throws,
            ' the Catch resets all four to their defaults, including the splitters that were
            ' already set. The Catch assignments are not guarded themselves, so an exception there
            ' reaches the outer Catch.
            Dim tmp_SPLITTER_VER As Integer = 0
            Try
                tmp_SPLITTER_VER = iBSInt(GetItemID(DR_VOR, "SPLITTER_VER"))
                If tmp_SPLITTER_VER = 0 Then tmp_SPLITTER_VER = 360
                SPLITTER_VER.SplitterDistance = tmp_SPLITTER_VER


                tmp_SPLITTER_VER = iBSInt(GetItemID(DR_VOR, "SPLITTER_HLI"))
                If tmp_SPLITTER_VER = 0 Then tmp_SPLITTER_VER = 560
                SPLITTER_HLI.SplitterDistance = tmp_SPLITTER_VER


                tmp_SPLITTER_VER = iBSInt(GetItemID(DR_VOR, "SPLITTER_HL2"))
                If tmp_SPLITTER_VER = 0 Then tmp_SPLITTER_VER = 160
                SPLITTER_HL2.SplitterDistance = tmp_SPLITTER_VER

                tmp_SPLITTER_VER = iBSInt(GetItemID(DR_VOR, "SPLITTER_VRE"))
                If tmp_SPLITTER_VER = 0 Then tmp_SPLITTER_VER = 600

                SPLITTER_VRE.SplitterDistance = tmp_SPLITTER_VER

            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 360
                SPLITTER_HLI.SplitterDistance = 560
                SPLITTER_HL2.SplitterDistance = 160
                SPLITTER_VRE.SplitterDistance = 600
            End Try
            ' The splitter borders are set after the Try, so they are applied whether the stored
            ' distances were used or the defaults.
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HLI.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HL2.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_VRE.BorderStyle = BorderStyle.FixedSingle

            ' Only an empty value or "F" leaves bold off. Every other stored text turns it on.
            If iBSStr(GetItemID(DR_VOR, "FETT")).Trim = "" Then
                CB_FETT.Checked = False

            ElseIf iBSStr(GetItemID(DR_VOR, "FETT")).Trim = "F" Then
                CB_FETT.Checked = False

            Else
                CB_FETT.Checked = True

            End If

            ' An empty FONT value becomes "Font 10". Any other value is copied trimmed onto the
            ' button text and decides the branch below.
            If iBSStr(GetItemID(DR_VOR, "FONT")).Trim = "" Then
                B_FONT.Text = "Font 10"
            Else
                B_FONT.Text = iBSStr(GetItemID(DR_VOR, "FONT")).Trim
            End If

            ' The button text does not equal the point size: "Font 8" gives 12 points, "Font 10"
            ' gives 8 points and "Font 12" gives 10 points, each regular or bold according to
            ' CB_FETT. Any other text leaves the fonts of H_LANG, H_TEXT and NOTIZ unchanged.
            If B_FONT.Text = "Font 8" And CB_FETT.Checked = False Then

                H_LANG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
                H_TEXT.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
                NOTIZ.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)

            ElseIf B_FONT.Text = "Font 10" And CB_FETT.Checked = False Then
                H_LANG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                H_TEXT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                NOTIZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            ElseIf B_FONT.Text = "Font 12" And CB_FETT.Checked = False Then
                H_LANG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
                H_TEXT.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
                NOTIZ.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)

            ElseIf B_FONT.Text = "Font 8" And CB_FETT.Checked = True Then
                H_LANG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
                H_TEXT.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
                NOTIZ.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

            ElseIf B_FONT.Text = "Font 10" And CB_FETT.Checked = True Then
                H_LANG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                H_TEXT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                NOTIZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            ElseIf B_FONT.Text = "Font 12" And CB_FETT.Checked = True Then
                H_LANG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
                H_TEXT.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
                NOTIZ.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_GEWERK")) = "" Then
                tsm_GEWERK.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_GEWERK")) = "T" Then
                    tsm_GEWERK.Checked = True
                Else
                    tsm_GEWERK.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "tsm_DYNDS")) = "" Then
                tsm_DYNDS.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "tsm_DYNDS")) = "T" Then
                    tsm_DYNDS.Checked = True
                Else
                    tsm_DYNDS.Checked = False
                End If
            End If

        Catch ex As Exception
            ' Any exception in the settings block is passed to Fehlermeldung. The recent projects,
            ' L_HOLE_PR and the colour assignments below still run.
            Dim FM As New Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
        End Try

        ' The same command object is used for the second query. Clearing its parameters leaves
        ' exactly the two positional parameters added below.
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' This row is selected by the fixed program name KABEK218 instead of this form's name,
            ' so the recent-project list is read from the KABEK218 row rather than from this
            ' form's own settings row. After this block, daKAVOR and dtKAVOR hold that row and its
            ' commands, not this form's.
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABEK218"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim CB As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = CB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = CB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = CB.GetDeleteCommand(True)

            Dim DR_VOR As String = ""

            ' Unlike the first block, this one checks the row count of the table after a single
            ' Fill. If nothing is found, a row with ten empty project entries is inserted.
            If dtKAVOR.Rows.Count = 0 Then
                Dim NEW_KAVOR As DataRow = dtKAVOR.NewRow

                Call PutItemID(DR_VOR, "Projekt_0", "")
                Call PutItemID(DR_VOR, "Projekt_1", "")
                Call PutItemID(DR_VOR, "Projekt_2", "")
                Call PutItemID(DR_VOR, "Projekt_3", "")
                Call PutItemID(DR_VOR, "Projekt_4", "")
                Call PutItemID(DR_VOR, "Projekt_5", "")
                Call PutItemID(DR_VOR, "Projekt_6", "")
                Call PutItemID(DR_VOR, "Projekt_7", "")
                Call PutItemID(DR_VOR, "Projekt_8", "")
                Call PutItemID(DR_VOR, "Projekt_9", "")

                NEW_KAVOR.Item("DRVOR") = DR_VOR
                NEW_KAVOR.Item("PROGRAMM") = "KABEK218"
                NEW_KAVOR.Item("BENUTZER") = AppVar.BENUTZER


                dtKAVOR.Rows.Add(NEW_KAVOR)
                daKAVOR.Update(dtKAVOR)

            Else

                ' As in the first block, only the first matching row's DRVOR is read.
                DR_VOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            Try

                ' The ten entries Projekt_0 to Projekt_9 fill PROREF index 0 to 9 in order, each
                ' trimmed. PROREF must therefore hold at least ten elements.
                PROREF(0) = iBSStr(GetItemID(DR_VOR, "Projekt_0")).Trim
                PROREF(1) = iBSStr(GetItemID(DR_VOR, "Projekt_1")).Trim
                PROREF(2) = iBSStr(GetItemID(DR_VOR, "Projekt_2")).Trim
                PROREF(3) = iBSStr(GetItemID(DR_VOR, "Projekt_3")).Trim
                PROREF(4) = iBSStr(GetItemID(DR_VOR, "Projekt_4")).Trim
                PROREF(5) = iBSStr(GetItemID(DR_VOR, "Projekt_5")).Trim
                PROREF(6) = iBSStr(GetItemID(DR_VOR, "Projekt_6")).Trim
                PROREF(7) = iBSStr(GetItemID(DR_VOR, "Projekt_7")).Trim
                PROREF(8) = iBSStr(GetItemID(DR_VOR, "Projekt_8")).Trim
                PROREF(9) = iBSStr(GetItemID(DR_VOR, "Projekt_9")).Trim


            Catch ex As Exception
                ' As in the first block, failures while reading the recent projects are passed to
                ' Fehlermeldung, here before the method is left.
                Dim FM As New Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub
            Finally
            End Try

        Catch ex As Exception
            ' A failure in the query, the command generation or the insert is reported and ends
            ' the method, so L_HOLE_PR and the colour assignments do not run.
            Dim FM As New Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        Finally
            ' Finally runs on the normal path and after either Exit Sub, so the command is
            ' disposed in every case once the second block has started.
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try


        ' L_HOLE_PR and the following colour assignments from the FARBE fields run only if the
        ' second database block completed without an exception.
        L_HOLE_PR()

        '---------
        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        ' A_PROJEKT takes its colours through its Appearance object, while ANZ_OZ, ANZ_HT, F7, F8
        ' and F12 take ForeColor and BackColor directly. In each pair the _V value is the text
        ' colour and the _H value the background. ANZ_OZ and ANZ_HT share the same pair.
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H
        ANZ_OZ.ForeColor = FARBE_HIL_V
        ANZ_OZ.BackColor = FARBE_HIL_H
        ANZ_HT.ForeColor = FARBE_HIL_V
        ANZ_HT.BackColor = FARBE_HIL_H
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

    End Sub

End Class
