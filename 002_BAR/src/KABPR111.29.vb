' Restores the per-user state of the KABPR111 form from the database, all inside L_HOLE_VG. The
' method first points the seven grids at the same company, user and connection. It then reads this
' form and user's KAVOR row into one key/value string, VORINHALT, which PutItemID builds and
' GetItemID reads back. Each key becomes window bounds, fonts, BAR_Global colours and sounds, menu
' check states, row heights or splitter distances, and the whole string is handed on to L_HOLE_SA.
' A saved PRANZ layout in GLCFG_GRID may then switch column items on, after which PaCmd and
' dtKAVOR are reused for the shared GLOBAL/ALLE row, and the KASFIT, KAUSER and KABPRO reads
' settle the Bauakte path and the current project in BAR_Global.
Imports System.Drawing.Printing
Imports GL

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Loads this form's saved preferences for the current user from the KAVOR row keyed by form
    ''' name and user, and creates that row with defaults when it is absent. It applies them to the
    ''' window, menus, colours, sounds, fonts and splitters. It then reads grid column visibility,
    ''' the Bauakte folder, the user's KAUSER record and the current project. Any failure before
    ''' KAY010 ends the method without a message.
    ''' </summary>
    Private Sub L_HOLE_VG()
        '--> PANZ
        PRANZ.iBSFirma = AppVar.FIRMA
        ' All seven grids get the same company, program, user, layout name "STANDARD" and
        ' connection. The GLCFG_GRID query below uses the same Me.Name and "STANDARD" values with
        ' GRIDNAME "PRANZ".
        PRANZ.iBSProgramm = Me.Name
        PRANZ.iBSBenutzer = AppVar.BENUTZER
        PRANZ.iBSLayoutName = "STANDARD"
        PRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        ' iBSLayoutVerwalten takes one application-wide value, and each of the seven grids gets
        ' that same value, so layout management is switched on or off for all of this form's grids
        ' together.
        PRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        '-->ADR
        ADANZ.iBSFirma = AppVar.FIRMA
        ADANZ.iBSProgramm = Me.Name
        ADANZ.iBSBenutzer = AppVar.BENUTZER
        ADANZ.iBSLayoutName = "STANDARD"
        ADANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        ADANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        '-->BAANZ
        BAANZ.iBSFirma = AppVar.FIRMA
        BAANZ.iBSProgramm = Me.Name
        BAANZ.iBSBenutzer = AppVar.BENUTZER
        BAANZ.iBSLayoutName = "STANDARD"
        BAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        BAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        '-->DRANZ
        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Me.Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        '--> SAANZ
        SAANZ.iBSFirma = AppVar.FIRMA
        SAANZ.iBSProgramm = Me.Name
        SAANZ.iBSBenutzer = AppVar.BENUTZER
        SAANZ.iBSLayoutName = "STANDARD"
        SAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        SAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        '--> PVANZ
        PVANZ.iBSFirma = AppVar.FIRMA
        PVANZ.iBSProgramm = Me.Name
        PVANZ.iBSBenutzer = AppVar.BENUTZER
        PVANZ.iBSLayoutName = "STANDARD"
        PVANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PVANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        '--> PVANZ_alt
        PVANZ_alt.iBSFirma = AppVar.FIRMA
        PVANZ_alt.iBSProgramm = Me.Name
        PVANZ_alt.iBSBenutzer = AppVar.BENUTZER
        PVANZ_alt.iBSLayoutName = "STANDARD"
        PVANZ_alt.iBSConnectionString = AppVar.cnnStrgDBIBS
        PVANZ_alt.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        '--> Parameter holen
        Dim PaCmd As New Odbc.OdbcCommand
        Dim PaDa As Odbc.OdbcDataAdapter
        Dim PaDt As DataTable
        Dim PaCb As Odbc.OdbcCommandBuilder
        ' DTMRow is declared once and used twice: first for a new KAVOR preference row, later for
        ' a new KAUSER row. The two uses never overlap, but the variable must stay at method level
        ' for both blocks to reach it.
        Dim DTMRow As DataRow
        '--> letztes Formular + PROGRAMM ermitteln

        PaCmd.Parameters.Clear()
        Try
            ' PaCmd serves this user's KAVOR query and, after KAY010, the shared GLOBAL/ALLE
            ' query, where its Using block disposes it. KAVOR, KASFIT, KAUSER and KABPRO are all
            ' read over cnnPGMKAIBS; only GLCFG_GRID uses cnnPGMDBIBS. DataAdapter.Fill opens a
            ' closed connection for the call and closes it again, so this method opens neither
            ' connection itself.
            PaCmd.Connection = cnnPGMKAIBS
            ' SELECT * brings every KAVOR column into dtKAVOR. The command builder below derives
            ' its statements from this schema, and the new row further down is created from it, so
            ' a narrower column list would change what can be inserted and updated.
            PaCmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' ODBC parameters bind by position to the ? marks, not by name. The Add order must
            ' stay PROGRAMM, then BENUTZER.
            PaCmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            PaCmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            PaCmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = PaCmd
            ' dtKAVOR is a form-level table that is cleared again later and refilled with the
            ' GLOBAL/ALLE row. Clearing it here makes sure that the first Fill starts from an
            ' empty table, so Rows(0) in the Else branch below belongs to this form and user.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives the insert, update and delete statements from SelectCommand, so
            ' it must be created after SelectCommand is set. Update and delete generation throws
            ' when the selected KAVOR columns carry no key information. The outer Catch then ends
            ' the method.
            PaCb = New Odbc.OdbcCommandBuilder(daKAVOR)
            ' Passing True makes the builder name its parameters after the KAVOR columns instead
            ' of numbering them. The three commands are assigned to the adapter explicitly, so
            ' daKAVOR.Update on the new-entry path has an InsertCommand to run.
            daKAVOR.InsertCommand = PaCb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = PaCb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = PaCb.GetDeleteCommand(True)

            ' VORINHALT starts empty and is either built in place by the PutItemID calls on the
            ' new-entry path or taken from DRVOR on the Else path. Every setting below is read
            ' from this one string with GetItemID, so a brand-new entry goes through exactly the
            ' same parsing as a stored one.
            Dim VORINHALT As String = ""
            ' Fill returns the number of rows the query delivered. Zero means this user has no
            ' saved entry for this form, so one is created with defaults. On the Else path, CStr
            ' throws for a DBNull DRVOR, and the outer Catch ends the method with nothing applied.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                '--> Eintrag anlegen
                DTMRow = dtKAVOR.NewRow
                ' Only the keys written here exist in a new entry. Every other key reads back
                ' empty and takes the fallback of its branch below. For example, SAANZ_ZH becomes
                ' 35 and tsm_SSL is checked.
                PutItemID(VORINHALT, "tsm_STATUS", "F")
                ' With tsm_STATUS above, the eight tsm_ column flags written as "F" up to
                ' tsm_KOSTENSTELLE make these items start unchecked on a first load. The saved
                ' PRANZ layout read further down can still check them when the matching grid
                ' column is visible.
                PutItemID(VORINHALT, "tsm_KUBEZ2", "F")
                PutItemID(VORINHALT, "tsm_KUBEZ3", "F")
                PutItemID(VORINHALT, "tsm_BAUHERR", "F")
                PutItemID(VORINHALT, "tsm_KALKULATOR", "F")
                PutItemID(VORINHALT, "tsm_SUBMISSION", "F")
                PutItemID(VORINHALT, "tsm_UHRZEIT", "F")
                PutItemID(VORINHALT, "tsm_KOSTENSTELLE", "F")
                ' Each triple ending in _HR, _HG and _HB is passed to Color.FromArgb as red, green
                ' and blue with alpha 255. For example, the SAANZ values 255, 255 and 215 written
                ' here give an opaque colour with full red and green and slightly reduced blue.
                PutItemID(VORINHALT, "SAANZ_HR", "255")
                PutItemID(VORINHALT, "SAANZ_HG", "255")
                PutItemID(VORINHALT, "SAANZ_HB", "215")
                PutItemID(VORINHALT, "PVANZ_HR", "200")
                PutItemID(VORINHALT, "PVANZ_HG", "255")
                PutItemID(VORINHALT, "PVANZ_HB", "200")
                PutItemID(VORINHALT, "PR111_HR", "240")
                PutItemID(VORINHALT, "PR111_HG", "240")
                PutItemID(VORINHALT, "PR111_HB", "240")
                PutItemID(VORINHALT, "tsm_FARBE_STANDARD", "T")
                PutItemID(VORINHALT, "tsm_TT", "T")
                ' GRAD "8" leads to tsm_08 being checked in the line-spacing block, the same item
                ' any other unknown value would select. DRANZ_ZH "25" equals the fallback used
                ' when that row height reads back as 0, so the stored default and the fallback
                ' agree.
                PutItemID(VORINHALT, "GRAD", "8")
                PutItemID(VORINHALT, "DRANZ_ZH", "25")
                PutItemID(VORINHALT, "PDF_QUER", "F")
                PutItemID(VORINHALT, "SCHWARZ_WEISS", "F")
                PutItemID(VORINHALT, "EXART_EXCEL", "T")
                PutItemID(VORINHALT, "EXART_PDF", "F")
                ' The splitter values match the fallbacks in the splitter block, with one
                ' exception: SPLITTER_VRE is stored as 373, while a 0 read back for it falls back
                ' to half the control's width. The Catch of that block also uses 373 for
                ' SPLITTER_VRE.
                PutItemID(VORINHALT, "SPLITTER_VRE", "373")
                PutItemID(VORINHALT, "SPLITTER_HRE", "380")
                PutItemID(VORINHALT, "SPLITTER_RV1", "200")
                PutItemID(VORINHALT, "SPLITTER_RV2", "300")
                PutItemID(VORINHALT, "SPLITTER_RV3", "150")
                PutItemID(VORINHALT, "SPLITTER_VER", "500")
                PutItemID(VORINHALT, "SPLITTER_HLI", "580")

                ' SPLITTER_AUT is written with the other defaults, so it is present in the stored
                ' text when the whole string is later passed to L_HOLE_SA.
                PutItemID(VORINHALT, "SPLITTER_AUT", "F")

                PutItemID(VORINHALT, "SU_ANF", "T")
                ' ANZEIGE "L" checks tsm_ANZ_LI, the list view, which is also what an unknown
                ' value would give. X_POS and Y_POS 0 are only used when MERKER_MAX is not "T", so
                ' on a first load they matter only after the user has changed that setting.
                PutItemID(VORINHALT, "ANZEIGE", "L")
                PutItemID(VORINHALT, "X_POS", "0")
                PutItemID(VORINHALT, "Y_POS", "0")
                ' ME_X and ME_Y equal the hard-coded 1280 and 1024 used when the stored size is
                ' too small or unreadable. A new entry still opens maximised, because MERKER_MAX
                ' "T" is written just below and is tested before any size is read.
                PutItemID(VORINHALT, "ME_X", "1280")
                PutItemID(VORINHALT, "ME_Y", "1024")
                ' Because MERKER_MAX is "T" in every freshly created entry, the first load jumps
                ' straight to L_054 and skips SetDesktopBounds.
                PutItemID(VORINHALT, "MERKER_MAX", "T")
                ' DRVOR holds the whole key/value text built by PutItemID. PROGRAMM and BENUTZER
                ' are the lookup keys used by the SELECT above.
                DTMRow("DRVOR") = VORINHALT
                ' NewRow took its columns from the schema that Fill loaded. Only DRVOR, PROGRAMM
                ' and BENUTZER are assigned; every other KAVOR column keeps the default value that
                ' the DataTable column gives a new row.
                DTMRow("PROGRAMM") = Me.Name
                DTMRow("BENUTZER") = AppVar.BENUTZER
                ' Rows.Add marks the row as Added, which is why the following Update runs the
                ' InsertCommand for it rather than an UPDATE statement.
                dtKAVOR.Rows.Add(DTMRow)
                ' Update writes the new row at once, so the next load finds it and takes the Else
                ' branch.
                daKAVOR.Update(dtKAVOR)
            Else
                '--> Inhalt holen
                VORINHALT = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            End If
            ' "T" maximises the form and skips the stored position and size. X_POS and Y_POS then
            ' keep their current field values for the screen check below.
            Dim String_max As String = iBSStr(GetItemID(VORINHALT, "MERKER_MAX"))
            If String_max = "T" Then
                Me.WindowState = FormWindowState.Maximized
                GoTo L_054
            End If
            ' These defaults apply when the stored size is below 200 or cannot be read. For
            ' example, ME_X "150" gives a width of 1280.
            Dim iCBreite As Integer = 1280
            ' Width and height start at their fallbacks so that, if the Try below fails on the
            ' first read, both still hold usable values when SetDesktopBounds is reached.
            Dim iCHöhe As Integer = 1024
            Try
                iCBreite = iBSInt(GetItemID(VORINHALT, "ME_X"))
                iCHöhe = iBSInt(GetItemID(VORINHALT, "ME_Y"))
                If iCBreite < 200 Then iCBreite = 1280
                If iCHöhe < 200 Then iCHöhe = 1024
            Catch ex As Exception
                ' Reached when GetItemID or iBSInt throws while the size is read. The position
                ' reads below sit outside this inner Try, so an error there goes to the outer
                ' Catch and ends the method before the window is placed.
                iCBreite = 1280
                iCHöhe = 1024
            End Try
            ' X_POS and Y_POS are form fields, not locals, so the screen check after L_054 sees
            ' them even when the maximised path skipped these lines. They get no lower bound, so a
            ' negative stored position passes that check, because only "greater than the screen
            ' size" marks it as off-screen.
            X_POS = iBSInt(GetItemID(VORINHALT, "X_POS"))
            Y_POS = iBSInt(GetItemID(VORINHALT, "Y_POS"))
            ' SetDesktopBounds works in desktop coordinates, so X_POS 0 and Y_POS 0 place the form
            ' at the top left of the working area.
            Me.SetDesktopBounds(X_POS, Y_POS, iCBreite, iCHöhe)

' This line is reached from both paths. An absent or empty MERKER_MAX also maximises. "F" or any
' other value keeps the bounds set above.
L_054:      If iBSStr(GetItemID(VORINHALT, "MERKER_MAX")) = "" Then Me.WindowState = FormWindowState.Maximized '-> Nimmt die komplette Größe des Bildschirms
            '--> Geht das Formular am aktuellen Desktop auf???
            Dim varScreens As Screen() = Screen.AllScreens
            ' The flag starts True and is only ever set to False inside the loop. Without any
            ' screen in AllScreens the loop body never runs and the stored position counts as
            ' valid.
            Dim blnBildschirmOK As Boolean = True
            Dim iBsBr As Integer
            Dim iBsHö As Integer
            Dim strName As String = ""
            ' Each screen's own width and height are compared with the stored position, without
            ' that screen's offset. The loop stops at the first screen the position exceeds. With
            ' X_POS 2000 and a first screen 1920 wide, the form is reset through tsm_NORM.
            For Each varScreen As Screen In varScreens
                strName &= varScreen.DeviceName
                ' Screen.Bounds is the full size of the display, including areas such as a
                ' taskbar, so the check compares against the whole screen rather than its working
                ' area.
                iBsBr = varScreen.Bounds.Width
                iBsHö = varScreen.Bounds.Height
                ' The test is strictly greater than, so a position equal to the width still counts
                ' as on-screen. Example: X_POS 1920 on a 1920-pixel-wide first screen passes,
                ' while 1921 fails and triggers the reset.
                If X_POS > iBsBr Then
                    blnBildschirmOK = False
                    Exit For
                End If
                ' Width and height are tested separately. Example: with X_POS 100 and Y_POS 1100
                ' on a first screen 1920 by 1080, the X test passes but the Y test fails, and the
                ' form is reset.
                If Y_POS > iBsHö Then
                    blnBildschirmOK = False
                    Exit For
                End If
            Next
            ' An off-screen position resets the form through the tsm_NORM menu item. StartMerker
            ' is False only for the duration of that click.
            If blnBildschirmOK = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' A form saved minimised opens maximised instead.
            If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Maximized


            ' StandardMenue "111" maximises the form regardless of stored size and position.
            If BAR_Global.StandardMenue = "111" Then Me.WindowState = FormWindowState.Maximized

            ' The stored text becomes the menu label, "Font 10" when empty. The label maps to a
            ' point size: "Font 8" gives 12 pt, "Font 10" gives 8 pt and "Font 12" gives 10 pt.
            ' Any other text leaves the fonts of H_TEXT, A250 and E250 unchanged.
            If iBSStr(GetItemID(VORINHALT, "FONT")).Trim = "" Then
                ' A new entry has no FONT key, so it shows "Font 10" on the menu button and the
                ' three text controls get 8 pt, following the mapping below.
                B_FONT_PRO.Text = "Font 10"
            Else
                B_FONT_PRO.Text = iBSStr(GetItemID(VORINHALT, "FONT")).Trim
            End If
            If B_FONT_PRO.Text = "Font 8" Then
                H_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
                A250.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
                E250.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            ElseIf B_FONT_PRO.Text = "Font 10" Then
                '-> 8 Pkt 
                H_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                A250.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                E250.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            ElseIf B_FONT_PRO.Text = "Font 12" Then
                '-> 10 Pkt 
                H_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
                A250.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
                E250.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            End If

            ' KeinTrigger stays True while the colour combos, sound items and font items below are
            ' set. It is cleared again after the FTA block. An exception in between leaves it
            ' True, because the outer Catch exits without resetting it.
            KeinTrigger = True

            ' Names are matched exactly after Trim. "Standard" sets HeaderFarbe and the combo text
            ' to Nothing, and an empty entry gives PeachPuff. Any other unknown name leaves
            ' HeaderFarbe and the combo text as they were.
            If iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "PeachPuff" Then
                BAR_Global.HeaderFarbe = Color.PeachPuff
                tscb_HEADER.Text = "PeachPuff"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "Firebrick" Then
                BAR_Global.HeaderFarbe = Color.Firebrick
                tscb_HEADER.Text = "Firebrick"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "LightBlue" Then
                BAR_Global.HeaderFarbe = Color.LightBlue
                tscb_HEADER.Text = "LightBlue"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "LemonChiffon" Then
                BAR_Global.HeaderFarbe = Color.LemonChiffon
                tscb_HEADER.Text = "LemonChiffon"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "LightGreen" Then
                BAR_Global.HeaderFarbe = Color.LightGreen
                tscb_HEADER.Text = "LightGreen"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "LightCyan" Then
                BAR_Global.HeaderFarbe = Color.LightCyan
                tscb_HEADER.Text = "LightCyan"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "LightGoldenrodYellow" Then
                BAR_Global.HeaderFarbe = Color.LightGoldenrodYellow
                tscb_HEADER.Text = "LightGoldenrodYellow"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "LightGray" Then
                BAR_Global.HeaderFarbe = Color.LightGray
                tscb_HEADER.Text = "LightGray"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "LightCoral" Then
                BAR_Global.HeaderFarbe = Color.LightCoral
                tscb_HEADER.Text = "LightCoral"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "LightSalmon" Then
                BAR_Global.HeaderFarbe = Color.LightSalmon
                tscb_HEADER.Text = "LightSalmon"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "LightPink" Then
                BAR_Global.HeaderFarbe = Color.LightPink
                tscb_HEADER.Text = "LightPink"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "LightSlateGray" Then
                BAR_Global.HeaderFarbe = Color.LightSlateGray
                tscb_HEADER.Text = "LightSlateGray"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "LightYellow" Then
                BAR_Global.HeaderFarbe = Color.LightYellow
                tscb_HEADER.Text = "LightYellow"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "WhiteSmoke" Then
                BAR_Global.HeaderFarbe = Color.WhiteSmoke
                tscb_HEADER.Text = "WhiteSmoke"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "CornflowerBlue" Then
                BAR_Global.HeaderFarbe = Color.CornflowerBlue
                tscb_HEADER.Text = "CornflowerBlue"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "FloralWhite" Then
                BAR_Global.HeaderFarbe = Color.FloralWhite
                tscb_HEADER.Text = "FloralWhite"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "Goldenrod" Then
                BAR_Global.HeaderFarbe = Color.Goldenrod
                tscb_HEADER.Text = "Goldenrod"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "Honeydew" Then
                BAR_Global.HeaderFarbe = Color.Honeydew
                tscb_HEADER.Text = "Honeydew"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "MintCream" Then
                BAR_Global.HeaderFarbe = Color.MintCream
                tscb_HEADER.Text = "MintCream"
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "Standard" Then
                ' Assigning Nothing to a Color structure gives its default value, Color.Empty, so
                ' "Standard" stores an empty colour rather than a named one, and the combo text
                ' becomes empty.
                BAR_Global.HeaderFarbe = Nothing
                tscb_HEADER.Text = Nothing
            ElseIf iBSStr(GetItemID(VORINHALT, "HeaderFarbe")).Trim = "" Then
                BAR_Global.HeaderFarbe = Color.PeachPuff
                tscb_HEADER.Text = "PeachPuff"
            End If

            ' This uses the same scheme as HeaderFarbe with a shorter list; an empty entry gives
            ' LightCoral.
            If iBSStr(GetItemID(VORINHALT, "F7Farbe")).Trim = "Firebrick" Then
                BAR_Global.F7Farbe = Color.Firebrick
                tscb_F7.Text = "Firebrick"
            ElseIf iBSStr(GetItemID(VORINHALT, "F7Farbe")).Trim = "LightCoral" Then
                BAR_Global.F7Farbe = Color.LightCoral
                tscb_F7.Text = "LightCoral"
            ElseIf iBSStr(GetItemID(VORINHALT, "F7Farbe")).Trim = "LightCyan" Then
                BAR_Global.F7Farbe = Color.LightCyan
                tscb_F7.Text = "LightCyan"
            ElseIf iBSStr(GetItemID(VORINHALT, "F7Farbe")).Trim = "LightGray" Then
                BAR_Global.F7Farbe = Color.LightGray
                tscb_F7.Text = "LightGray"
            ElseIf iBSStr(GetItemID(VORINHALT, "F7Farbe")).Trim = "LightPink" Then
                BAR_Global.F7Farbe = Color.LightPink
                tscb_F7.Text = "LightPink"
            ElseIf iBSStr(GetItemID(VORINHALT, "F7Farbe")).Trim = "LightSalmon" Then
                BAR_Global.F7Farbe = Color.LightSalmon
                tscb_F7.Text = "LightSalmon"
            ElseIf iBSStr(GetItemID(VORINHALT, "F7Farbe")).Trim = "Honeydew" Then
                BAR_Global.F7Farbe = Color.Honeydew
                tscb_F7.Text = "Honeydew"
            ElseIf iBSStr(GetItemID(VORINHALT, "F7Farbe")).Trim = "MintCream" Then
                BAR_Global.F7Farbe = Color.MintCream
                tscb_F7.Text = "MintCream"
            ElseIf iBSStr(GetItemID(VORINHALT, "F7Farbe")).Trim = "Standard" Then
                BAR_Global.F7Farbe = Nothing
                tscb_F7.Text = Nothing
            ElseIf iBSStr(GetItemID(VORINHALT, "F7Farbe")).Trim = "" Then
                BAR_Global.F7Farbe = Color.LightCoral
                tscb_F7.Text = "LightCoral"
            End If
            ' BackColor follows F7Farbe even when that is Nothing for "Standard", or a value kept
            ' from before for an unknown name.
            tscb_F7.BackColor = BAR_Global.F7Farbe

            ' This uses the same scheme again; an empty entry gives LightGreen.
            If iBSStr(GetItemID(VORINHALT, "F8Farbe")).Trim = "Yellow" Then
                BAR_Global.F8Farbe = Color.Yellow
                tscb_F8.Text = "Yellow"
            ElseIf iBSStr(GetItemID(VORINHALT, "F8Farbe")).Trim = "LightYellow" Then
                BAR_Global.F8Farbe = Color.LightYellow
                tscb_F8.Text = "LightYellow"
            ElseIf iBSStr(GetItemID(VORINHALT, "F8Farbe")).Trim = "Green" Then
                BAR_Global.F8Farbe = Color.Green
                tscb_F8.Text = "Green"
            ElseIf iBSStr(GetItemID(VORINHALT, "F8Farbe")).Trim = "LightGreen" Then
                BAR_Global.F8Farbe = Color.LightGreen
                tscb_F8.Text = "LightGreen"
            ElseIf iBSStr(GetItemID(VORINHALT, "F8Farbe")).Trim = "Blue" Then
                BAR_Global.F8Farbe = Color.Blue
                tscb_F8.Text = "Blue"
            ElseIf iBSStr(GetItemID(VORINHALT, "F8Farbe")).Trim = "LightBlue" Then
                BAR_Global.F8Farbe = Color.LightBlue
                tscb_F8.Text = "LightBlue"
            ElseIf iBSStr(GetItemID(VORINHALT, "F8Farbe")).Trim = "Gray" Then
                BAR_Global.F8Farbe = Color.Gray
                tscb_F8.Text = "Gray"
            ElseIf iBSStr(GetItemID(VORINHALT, "F8Farbe")).Trim = "LightGray" Then
                BAR_Global.F8Farbe = Color.LightGray
                tscb_F8.Text = "LightGray"
            ElseIf iBSStr(GetItemID(VORINHALT, "F8Farbe")).Trim = "LightSeaGreen" Then
                BAR_Global.F8Farbe = Color.LightSeaGreen
                tscb_F8.Text = "LightSeaGreen"
            ElseIf iBSStr(GetItemID(VORINHALT, "F8Farbe")).Trim = "Honeydew" Then
                BAR_Global.F8Farbe = Color.Honeydew
                tscb_F8.Text = "Honeydew"
            ElseIf iBSStr(GetItemID(VORINHALT, "F8Farbe")).Trim = "MintCream" Then
                BAR_Global.F8Farbe = Color.MintCream
                tscb_F8.Text = "MintCream"
            ElseIf iBSStr(GetItemID(VORINHALT, "F8Farbe")).Trim = "Standard" Then
                BAR_Global.F8Farbe = Nothing
                tscb_F8.Text = Nothing
            ElseIf iBSStr(GetItemID(VORINHALT, "F8Farbe")).Trim = "" Then
                BAR_Global.F8Farbe = Color.LightGreen
                tscb_F8.Text = "LightGreen"
            End If
            tscb_F8.BackColor = BAR_Global.F8Farbe

            ' WIFFarbe has no "Standard" entry. "Standard" and every other unknown name take
            ' FARBE_WIF_H, and tscb_WIF.Text is left as it was.
            If iBSStr(GetItemID(VORINHALT, "WIFFarbe")).Trim = "Yellow" Then
                BAR_Global.WIFFarbe = Color.Yellow
                tscb_WIF.Text = "Yellow"
            ElseIf iBSStr(GetItemID(VORINHALT, "WIFFarbe")).Trim = "LightYellow" Then
                BAR_Global.WIFFarbe = Color.LightYellow
                tscb_WIF.Text = "LightYellow"
            ElseIf iBSStr(GetItemID(VORINHALT, "WIFFarbe")).Trim = "Green" Then
                BAR_Global.WIFFarbe = Color.Green
                tscb_WIF.Text = "Green"
            ElseIf iBSStr(GetItemID(VORINHALT, "WIFFarbe")).Trim = "LightGreen" Then
                BAR_Global.WIFFarbe = Color.LightGreen
                tscb_WIF.Text = "LightGreen"
            ElseIf iBSStr(GetItemID(VORINHALT, "WIFFarbe")).Trim = "Blue" Then
                BAR_Global.WIFFarbe = Color.Blue
                tscb_WIF.Text = "Blue"
            ElseIf iBSStr(GetItemID(VORINHALT, "WIFFarbe")).Trim = "LightBlue" Then
                BAR_Global.WIFFarbe = Color.LightBlue
                tscb_WIF.Text = "LightBlue"
            ElseIf iBSStr(GetItemID(VORINHALT, "WIFFarbe")).Trim = "Gray" Then
                BAR_Global.WIFFarbe = Color.Gray
                tscb_WIF.Text = "Gray"
            ElseIf iBSStr(GetItemID(VORINHALT, "WIFFarbe")).Trim = "LightGray" Then
                BAR_Global.WIFFarbe = Color.LightGray
                tscb_WIF.Text = "LightGray"
            ElseIf iBSStr(GetItemID(VORINHALT, "WIFFarbe")).Trim = "LightSeaGreen" Then
                BAR_Global.WIFFarbe = Color.LightSeaGreen
                tscb_WIF.Text = "LightSeaGreen"
            ElseIf iBSStr(GetItemID(VORINHALT, "WIFFarbe")).Trim = "LightCoral" Then
                BAR_Global.WIFFarbe = Color.LightCoral
                tscb_WIF.Text = "LightCoral"
            ElseIf iBSStr(GetItemID(VORINHALT, "WIFFarbe")).Trim = "Honeydew" Then
                BAR_Global.WIFFarbe = Color.Honeydew
                tscb_WIF.Text = "Honeydew"
            ElseIf iBSStr(GetItemID(VORINHALT, "WIFFarbe")).Trim = "MintCream" Then
                BAR_Global.WIFFarbe = Color.MintCream
                tscb_WIF.Text = "MintCream"
            ElseIf iBSStr(GetItemID(VORINHALT, "WIFFarbe")).Trim = "" Then
                BAR_Global.WIFFarbe = Color.LightGreen
                tscb_WIF.Text = "LightGreen"
            Else
                BAR_Global.WIFFarbe = BAR_Global.FARBE_WIF_H
            End If
            tscb_WIF.BackColor = BAR_Global.WIFFarbe

            ' Sound names are compared exactly and case-sensitively. This list has "A_tone" and
            ' "Bomb"; the two lists below have "A_Tone" and no "Bomb". An unknown or empty value
            ' falls back to T01 here, T06 for login and T07 for favourites.
            If iBSStr(GetItemID(VORINHALT, "TON_ENDE")) = "pfft" Then
                tsm_TON_ENDE_T01.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_ENDE")) = "door" Then
                tsm_TON_ENDE_T02.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_ENDE")) = "plop" Then
                tsm_TON_ENDE_T03.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_ENDE")) = "Blop" Then
                tsm_TON_ENDE_T04.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_ENDE")) = "Throw_Knife" Then
                tsm_TON_ENDE_T05.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_ENDE")) = "Reload" Then
                tsm_TON_ENDE_T06.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_ENDE")) = "Flyby" Then
                tsm_TON_ENDE_T07.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_ENDE")) = "Woosh" Then
                tsm_TON_ENDE_T08.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_ENDE")) = "A_tone" Then
                tsm_TON_ENDE_T09.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_ENDE")) = "Button_Click_Off" Then
                tsm_TON_ENDE_T10.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_ENDE")) = "Kein Ton" Then
                tsm_TON_ENDE_T00.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_ENDE")) = "Bubbling" Then
                tsm_TON_ENDE_T11.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_ENDE")) = "Bomb" Then
                tsm_TON_ENDE_T12.Checked = True
            Else
                tsm_TON_ENDE_T01.Checked = True
            End If
            ' The global keeps the raw stored text, even when it is empty or unknown and only the
            ' fallback item is checked.
            BAR_Global.TonProgrammEnde = iBSStr(GetItemID(VORINHALT, "TON_ENDE"))

            ' Matching works as for TON_ENDE, but this list has no "Bomb". Example: a stored
            ' TON_LOGIN "Bomb" checks tsm_TON_LOGIN_T06, while TonLogin below still receives the
            ' text "Bomb".
            If iBSStr(GetItemID(VORINHALT, "TON_LOGIN")) = "pfft" Then
                tsm_TON_LOGIN_T01.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_LOGIN")) = "door" Then
                tsm_TON_LOGIN_T02.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_LOGIN")) = "plop" Then
                tsm_TON_LOGIN_T03.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_LOGIN")) = "Blop" Then
                tsm_TON_LOGIN_T04.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_LOGIN")) = "Throw_Knife" Then
                tsm_TON_LOGIN_T05.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_LOGIN")) = "Reload" Then
                tsm_TON_LOGIN_T06.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_LOGIN")) = "Flyby" Then
                tsm_TON_LOGIN_T07.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_LOGIN")) = "Woosh" Then
                tsm_TON_LOGIN_T08.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_LOGIN")) = "A_Tone" Then
                tsm_TON_LOGIN_T09.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_LOGIN")) = "Button_Click_Off" Then
                tsm_TON_LOGIN_T10.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_LOGIN")) = "Kein Ton" Then
                tsm_TON_LOGIN_T00.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_LOGIN")) = "Bubbling" Then
                tsm_TON_LOGIN_T11.Checked = True
            Else
                tsm_TON_LOGIN_T06.Checked = True
            End If
            BAR_Global.TonLogin = iBSStr(GetItemID(VORINHALT, "TON_LOGIN"))

            ' Example: a new entry has no TON_PROFAV key, so tsm_TON_PROFAV_T07 is checked and
            ' TonProgrammFavorit below is set to the empty string read back.
            If iBSStr(GetItemID(VORINHALT, "TON_PROFAV")) = "pfft" Then
                tsm_TON_PROFAV_T01.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_PROFAV")) = "door" Then
                tsm_TON_PROFAV_T02.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_PROFAV")) = "plop" Then
                tsm_TON_PROFAV_T03.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_PROFAV")) = "Blop" Then
                tsm_TON_PROFAV_T04.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_PROFAV")) = "Throw_Knife" Then
                tsm_TON_PROFAV_T05.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_PROFAV")) = "Reload" Then
                tsm_TON_PROFAV_T06.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_PROFAV")) = "Flyby" Then
                tsm_TON_PROFAV_T07.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_PROFAV")) = "Woosh" Then
                tsm_TON_PROFAV_T08.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_PROFAV")) = "A_Tone" Then
                tsm_TON_PROFAV_T09.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_PROFAV")) = "Button_Click_Off" Then
                tsm_TON_PROFAV_T10.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_PROFAV")) = "Kein Ton" Then
                tsm_TON_PROFAV_T00.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "TON_PROFAV")) = "Bubbling" Then
                tsm_TON_PROFAV_T11.Checked = True
            Else
                tsm_TON_PROFAV_T07.Checked = True
            End If
            BAR_Global.TonProgrammFavorit = iBSStr(GetItemID(VORINHALT, "TON_PROFAV"))

            ' This sets the font family for BAR_Global.FTAfx. Empty or unknown names fall back to
            ' Microsoft Sans Serif.
            If iBSStr(GetItemID(VORINHALT, "FTA")) = "Microsoft Sans Serif" Then
                tsm_FTA_00.Checked = True
                BAR_Global.FTAfx = "Microsoft Sans Serif"
            ElseIf iBSStr(GetItemID(VORINHALT, "FTA")) = "Broadway" Then
                tsm_FTA_01.Checked = True
                BAR_Global.FTAfx = "Broadway"
            ElseIf iBSStr(GetItemID(VORINHALT, "FTA")) = "Comic Sans MS" Then
                tsm_FTA_02.Checked = True
                BAR_Global.FTAfx = "Comic Sans MS"
            ElseIf iBSStr(GetItemID(VORINHALT, "FTA")) = "Old English Text MT" Then
                tsm_FTA_03.Checked = True
                BAR_Global.FTAfx = "Old English Text MT"
            ElseIf iBSStr(GetItemID(VORINHALT, "FTA")) = "Forte" Then
                tsm_FTA_04.Checked = True
                BAR_Global.FTAfx = "Forte"
            ElseIf iBSStr(GetItemID(VORINHALT, "FTA")) = "Segoe Script" Then
                tsm_FTA_05.Checked = True
                BAR_Global.FTAfx = "Segoe Script"
            ElseIf iBSStr(GetItemID(VORINHALT, "FTA")) = "Baskerville Old Face" Then
                tsm_FTA_06.Checked = True
                BAR_Global.FTAfx = "Baskerville Old Face"
            ElseIf iBSStr(GetItemID(VORINHALT, "FTA")) = "Jokerman" Then
                tsm_FTA_07.Checked = True
                BAR_Global.FTAfx = "Jokerman"
            Else
                tsm_FTA_00.Checked = True
                BAR_Global.FTAfx = "Microsoft Sans Serif"
            End If

            ' Only the colour, sound and font items above are set under KeinTrigger; the grid,
            ' flag, display and splitter settings that follow all run with it False.
            KeinTrigger = False

            ' None of these three keys is written for a new entry. The two program names are
            ' trimmed before they are stored; LetzteVariante and LetztesProgramm go to BAR_Global,
            ' while LetztesDruckProgramm stays on the form.
            BAR_Global.LetzteVariante = iBSInt(GetItemID(VORINHALT, "LetzteVariante"))
            BAR_Global.LetztesProgramm = iBSStr(GetItemID(VORINHALT, "LetztesProgramm")).Trim
            LetztesDruckProgramm = iBSStr(GetItemID(VORINHALT, "LetztesDruckProgramm")).Trim

            ' Empty or "F" selects the fixed grid, and any other value selects the variable one.
            ' Exactly one of the two ends up checked.
            If iBSStr(GetItemID(VORINHALT, "tsm_GRID")) = "" Then
                tsm_GRID_VAR.Checked = False
                tsm_GRID_FIX.Checked = True
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_GRID")) = "F" Then
                    tsm_GRID_FIX.Checked = True
                    tsm_GRID_VAR.Checked = False

                Else
                    tsm_GRID_VAR.Checked = True
                    tsm_GRID_FIX.Checked = False
                End If
            End If

            ' Pattern for the flags below: only "T" checks the item, and empty and every other
            ' value uncheck it. The exceptions are EX_PRO_STATUS, EX_PRO_KUBEZ1, FARBE_STANDARD,
            ' TT, EXART_EXCEL, SU_ANF, SSL, ENTER and PROENDE, where an empty entry checks the
            ' item.
            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_STA")) = "" Then
                ' Example of the usual rule: tsm_WIF_STA stored as "T" checks the item, while "F",
                ' an absent key or any other text such as "X" leaves it unchecked.
                tsm_WIF_STA.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_STA")) = "T" Then
                    tsm_WIF_STA.Checked = True
                Else
                    tsm_WIF_STA.Checked = False
                End If
            End If

            ' The tsm_WIF_ items from STA to BAK all follow this rule. None of their keys is among
            ' the new-entry defaults, so on a first load every one of them is unchecked.
            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_KUE")) = "" Then
                tsm_WIF_KUE.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_KUE")) = "T" Then
                    tsm_WIF_KUE.Checked = True
                Else
                    tsm_WIF_KUE.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_UPR")) = "" Then
                tsm_WIF_UPR.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_UPR")) = "T" Then
                    tsm_WIF_UPR.Checked = True
                Else
                    tsm_WIF_UPR.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_BAU")) = "" Then
                tsm_WIF_BAU.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_BAU")) = "T" Then
                    tsm_WIF_BAU.Checked = True
                Else
                    tsm_WIF_BAU.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_PLA")) = "" Then
                tsm_WIF_PLA.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_PLA")) = "T" Then
                    tsm_WIF_PLA.Checked = True
                Else
                    tsm_WIF_PLA.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_BIE")) = "" Then
                tsm_WIF_BIE.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_BIE")) = "T" Then
                    tsm_WIF_BIE.Checked = True
                Else
                    tsm_WIF_BIE.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_KAL")) = "" Then
                tsm_WIF_KAL.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_KAL")) = "T" Then
                    tsm_WIF_KAL.Checked = True
                Else
                    tsm_WIF_KAL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_BLE")) = "" Then
                tsm_WIF_BLE.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_BLE")) = "T" Then
                    tsm_WIF_BLE.Checked = True
                Else
                    tsm_WIF_BLE.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_SUB")) = "" Then
                tsm_WIF_SUB.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_SUB")) = "T" Then
                    tsm_WIF_SUB.Checked = True
                Else
                    tsm_WIF_SUB.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_UST")) = "" Then
                tsm_WIF_UST.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_UST")) = "T" Then
                    tsm_WIF_UST.Checked = True
                Else
                    tsm_WIF_UST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_REF")) = "" Then
                tsm_WIF_REF.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_REF")) = "T" Then
                    tsm_WIF_REF.Checked = True
                Else
                    tsm_WIF_REF.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_GRU")) = "" Then
                tsm_WIF_GRU.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_GRU")) = "T" Then
                    tsm_WIF_GRU.Checked = True
                Else
                    tsm_WIF_GRU.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_ART")) = "" Then
                tsm_WIF_ART.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_ART")) = "T" Then
                    tsm_WIF_ART.Checked = True
                Else
                    tsm_WIF_ART.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_TE1")) = "" Then
                tsm_WIF_TE1.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_TE1")) = "T" Then
                    tsm_WIF_TE1.Checked = True
                Else
                    tsm_WIF_TE1.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_TE2")) = "" Then
                tsm_WIF_TE2.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_TE2")) = "T" Then
                    tsm_WIF_TE2.Checked = True
                Else
                    tsm_WIF_TE2.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_TE3")) = "" Then
                tsm_WIF_TE3.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_TE3")) = "T" Then
                    tsm_WIF_TE3.Checked = True
                Else
                    tsm_WIF_TE3.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_TE4")) = "" Then
                tsm_WIF_TE4.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_TE4")) = "T" Then
                    tsm_WIF_TE4.Checked = True
                Else
                    tsm_WIF_TE4.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_TE5")) = "" Then
                tsm_WIF_TE5.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_TE5")) = "T" Then
                    tsm_WIF_TE5.Checked = True
                Else
                    tsm_WIF_TE5.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_BBO")) = "" Then
                tsm_WIF_BBO.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_BBO")) = "T" Then
                    tsm_WIF_BBO.Checked = True
                Else
                    tsm_WIF_BBO.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_WIF_BAK")) = "" Then
                tsm_WIF_BAK.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_WIF_BAK")) = "T" Then
                    tsm_WIF_BAK.Checked = True
                Else
                    tsm_WIF_BAK.Checked = False
                End If
            End If

            ' The tsm_AUS_ items from KUE to BBO form a second group with the same rule. No
            ' tsm_AUS_ key is written for a new entry, so they also all start unchecked.
            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_KUE")) = "" Then
                tsm_AUS_KUE.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_KUE")) = "T" Then
                    tsm_AUS_KUE.Checked = True
                Else
                    tsm_AUS_KUE.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_UPR")) = "" Then
                tsm_AUS_UPR.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_UPR")) = "T" Then
                    tsm_AUS_UPR.Checked = True
                Else
                    tsm_AUS_UPR.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_KAL")) = "" Then
                tsm_AUS_KAL.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_KAL")) = "T" Then
                    tsm_AUS_KAL.Checked = True
                Else
                    tsm_AUS_KAL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_BLE")) = "" Then
                tsm_AUS_BLE.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_BLE")) = "T" Then
                    tsm_AUS_BLE.Checked = True
                Else
                    tsm_AUS_BLE.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_SUB")) = "" Then
                tsm_AUS_SUB.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_SUB")) = "T" Then
                    tsm_AUS_SUB.Checked = True
                Else
                    tsm_AUS_SUB.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_UHR")) = "" Then
                tsm_AUS_UHR.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_UHR")) = "T" Then
                    tsm_AUS_UHR.Checked = True
                Else
                    tsm_AUS_UHR.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_REF")) = "" Then
                tsm_AUS_REF.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_REF")) = "T" Then
                    tsm_AUS_REF.Checked = True
                Else
                    tsm_AUS_REF.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_GRU")) = "" Then
                tsm_AUS_GRU.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_GRU")) = "T" Then
                    tsm_AUS_GRU.Checked = True
                Else
                    tsm_AUS_GRU.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_ART")) = "" Then
                tsm_AUS_ART.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_ART")) = "T" Then
                    tsm_AUS_ART.Checked = True
                Else
                    tsm_AUS_ART.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_OZM")) = "" Then
                tsm_AUS_OZM.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_OZM")) = "T" Then
                    tsm_AUS_OZM.Checked = True
                Else
                    tsm_AUS_OZM.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_TE1")) = "" Then
                tsm_AUS_TE1.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_TE1")) = "T" Then
                    tsm_AUS_TE1.Checked = True
                Else
                    tsm_AUS_TE1.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_TE2")) = "" Then
                tsm_AUS_TE2.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_TE2")) = "T" Then
                    tsm_AUS_TE2.Checked = True
                Else
                    tsm_AUS_TE2.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_TE3")) = "" Then
                tsm_AUS_TE3.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_TE3")) = "T" Then
                    tsm_AUS_TE3.Checked = True
                Else
                    tsm_AUS_TE3.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_TE4")) = "" Then
                tsm_AUS_TE4.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_TE4")) = "T" Then
                    tsm_AUS_TE4.Checked = True
                Else
                    tsm_AUS_TE4.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_TE5")) = "" Then
                tsm_AUS_TE5.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_TE5")) = "T" Then
                    tsm_AUS_TE5.Checked = True
                Else
                    tsm_AUS_TE5.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_UST")) = "" Then
                tsm_AUS_UST.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_UST")) = "T" Then
                    tsm_AUS_UST.Checked = True
                Else
                    tsm_AUS_UST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AUS_BBO")) = "" Then
                tsm_AUS_BBO.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUS_BBO")) = "T" Then
                    tsm_AUS_BBO.Checked = True
                Else
                    tsm_AUS_BBO.Checked = False
                End If
            End If


            ' This block must stay ahead of the tsm_SCHRIST block. That block can force
            ' tsm_SCHRIST1 on; if the order were reversed, the stored SCHRIST1 value would undo
            ' that.
            If iBSStr(GetItemID(VORINHALT, "tsm_SCHRIST1")) = "" Then
                tsm_SCHRIST1.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_SCHRIST1")) = "T" Then
                    tsm_SCHRIST1.Checked = True
                Else
                    tsm_SCHRIST1.Checked = False
                End If
            End If

            ' Only when tsm_SCHRIST is "T" is tsm_SCHRIST1 also checked, overriding its own stored
            ' value. The item's font shows the opposite of BAR_Global.SCHRIST: a Bold setting
            ' draws the item Regular, and a Regular setting draws it Bold.
            If iBSStr(GetItemID(VORINHALT, "tsm_SCHRIST")) = "" Then
                ' An absent key, as in a new entry, takes this branch: SCHRIST becomes "Regular",
                ' and tsm_SCHRIST1 keeps the value just read for it.
                tsm_SCHRIST.Checked = False
                BAR_Global.SCHRIST = "Regular"
                tsm_SCHRIST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    tsm_SCHRIST1.Checked = True
                    tsm_SCHRIST1.Checked = True
                    BAR_Global.SCHRIST = "Bold"
                    tsm_SCHRIST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular)
                Else
                    tsm_SCHRIST.Checked = False
                    BAR_Global.SCHRIST = "Regular"
                    tsm_SCHRIST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                End If
            End If

            ' An empty entry defaults to checked, unlike most flags here. Only an explicit non-"T"
            ' value unchecks it.
            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_STATUS")) = "" Then
                tsm_EX_PRO_STATUS.Checked = True
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_STATUS")) = "T" Then
                    tsm_EX_PRO_STATUS.Checked = True
                Else
                    tsm_EX_PRO_STATUS.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_KUBEZ1")) = "" Then
                tsm_EX_PRO_KUBEZ1.Checked = True
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_KUBEZ1")) = "T" Then
                    tsm_EX_PRO_KUBEZ1.Checked = True
                Else
                    tsm_EX_PRO_KUBEZ1.Checked = False
                End If
            End If

            ' From KUBEZ2 to TEXT the EX_PRO items go back to the usual rule. Since no tsm_EX_PRO_
            ' key is written for a new entry, a first load has exactly STATUS and KUBEZ1 checked
            ' in this group.
            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_KUBEZ2")) = "" Then
                tsm_EX_PRO_KUBEZ2.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_KUBEZ2")) = "T" Then
                    tsm_EX_PRO_KUBEZ2.Checked = True
                Else
                    tsm_EX_PRO_KUBEZ2.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_KUBEZ3")) = "" Then
                tsm_EX_PRO_KUBEZ3.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_KUBEZ3")) = "T" Then
                    tsm_EX_PRO_KUBEZ3.Checked = True
                Else
                    tsm_EX_PRO_KUBEZ3.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_BAUHER")) = "" Then
                tsm_EX_PRO_BAUHER.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_BAUHER")) = "T" Then
                    tsm_EX_PRO_BAUHER.Checked = True
                Else
                    tsm_EX_PRO_BAUHER.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_BAUEND")) = "" Then
                tsm_EX_PRO_BAUEND.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_BAUEND")) = "T" Then
                    tsm_EX_PRO_BAUEND.Checked = True
                Else
                    tsm_EX_PRO_BAUEND.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_SUBMIS")) = "" Then
                tsm_EX_PRO_SUBMIS.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_SUBMIS")) = "T" Then
                    tsm_EX_PRO_SUBMIS.Checked = True
                Else
                    tsm_EX_PRO_SUBMIS.Checked = False
                End If
            End If

            ' The ascending and descending items are read independently, and nothing here ties
            ' them together, so a stored text can leave both checked or neither.
            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_SUBMIS_ASC")) = "" Then
                tsm_EX_PRO_SUBMIS_ASC.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_SUBMIS_ASC")) = "T" Then
                    tsm_EX_PRO_SUBMIS_ASC.Checked = True
                Else
                    tsm_EX_PRO_SUBMIS_ASC.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_SUBMIS_DESC")) = "" Then
                tsm_EX_PRO_SUBMIS_DESC.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_SUBMIS_DESC")) = "T" Then
                    tsm_EX_PRO_SUBMIS_DESC.Checked = True
                Else
                    tsm_EX_PRO_SUBMIS_DESC.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_UHRZEI")) = "" Then
                tsm_EX_PRO_UHRZEI.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_UHRZEI")) = "T" Then
                    tsm_EX_PRO_UHRZEI.Checked = True
                Else
                    tsm_EX_PRO_UHRZEI.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_KALKUL")) = "" Then
                tsm_EX_PRO_KALKUL.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_KALKUL")) = "T" Then
                    tsm_EX_PRO_KALKUL.Checked = True
                Else
                    tsm_EX_PRO_KALKUL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_KALKULATOR")) = "" Then
                tsm_EX_PRO_KALKULATOR.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_KALKULATOR")) = "T" Then
                    tsm_EX_PRO_KALKULATOR.Checked = True
                Else
                    tsm_EX_PRO_KALKULATOR.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_BAULEITER")) = "" Then
                tsm_EX_PRO_BAULEITER.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_BAULEITER")) = "T" Then
                    tsm_EX_PRO_BAULEITER.Checked = True
                Else
                    tsm_EX_PRO_BAULEITER.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_ANLAGE")) = "" Then
                tsm_EX_PRO_ANLAGE.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_ANLAGE")) = "T" Then
                    tsm_EX_PRO_ANLAGE.Checked = True
                Else
                    tsm_EX_PRO_ANLAGE.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_AUFTRAG")) = "" Then
                tsm_EX_PRO_AUFTRAG.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_AUFTRAG")) = "T" Then
                    tsm_EX_PRO_AUFTRAG.Checked = True
                Else
                    tsm_EX_PRO_AUFTRAG.Checked = False
                End If
            End If

            ' As with the SUBMIS pair, AUFTRAG_ASC and AUFTRAG_DESC are each taken from their own
            ' key, with no check that only one of them is set.
            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_AUFTRAG_ASC")) = "" Then
                tsm_EX_PRO_AUFTRAG_ASC.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_AUFTRAG_ASC")) = "T" Then
                    tsm_EX_PRO_AUFTRAG_ASC.Checked = True
                Else
                    tsm_EX_PRO_AUFTRAG_ASC.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_AUFTRAG_DESC")) = "" Then
                tsm_EX_PRO_AUFTRAG_DESC.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_AUFTRAG_DESC")) = "T" Then
                    tsm_EX_PRO_AUFTRAG_DESC.Checked = True
                Else
                    tsm_EX_PRO_AUFTRAG_DESC.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_ADTEXT1")) = "" Then
                tsm_EX_PRO_ADTEXT1.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_ADTEXT1")) = "T" Then
                    tsm_EX_PRO_ADTEXT1.Checked = True
                Else
                    tsm_EX_PRO_ADTEXT1.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_ADTEXT2")) = "" Then
                tsm_EX_PRO_ADTEXT2.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_ADTEXT2")) = "T" Then
                    tsm_EX_PRO_ADTEXT2.Checked = True
                Else
                    tsm_EX_PRO_ADTEXT2.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_ADTEXT3")) = "" Then
                tsm_EX_PRO_ADTEXT3.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_ADTEXT3")) = "T" Then
                    tsm_EX_PRO_ADTEXT3.Checked = True
                Else
                    tsm_EX_PRO_ADTEXT3.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_ADTEXT4")) = "" Then
                tsm_EX_PRO_ADTEXT4.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_ADTEXT4")) = "T" Then
                    tsm_EX_PRO_ADTEXT4.Checked = True
                Else
                    tsm_EX_PRO_ADTEXT4.Checked = False
                End If
            End If


            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_ADTEXT5")) = "" Then
                tsm_EX_PRO_ADTEXT5.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_ADTEXT5")) = "T" Then
                    tsm_EX_PRO_ADTEXT5.Checked = True
                Else
                    tsm_EX_PRO_ADTEXT5.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_TEXT")) = "" Then
                tsm_EX_PRO_TEXT.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_EX_PRO_TEXT")) = "T" Then
                    tsm_EX_PRO_TEXT.Checked = True
                Else
                    tsm_EX_PRO_TEXT.Checked = False
                End If
            End If


            ' StatusVorgabe takes the raw stored text, which is empty when the key is absent.
            StatusVorgabe = iBSStr(GetItemID(VORINHALT, "tsc_STATUS"))

            ' A new entry writes tsm_STATUS as "F", so the item starts unchecked. The PRANZ layout
            ' scan further down may still check it when the STATUS column is visible there.
            If iBSStr(GetItemID(VORINHALT, "tsm_STATUS")) = "" Then
                tsm_STATUS.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_STATUS")) = "T" Then
                    tsm_STATUS.Checked = True
                Else
                    tsm_STATUS.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_KUBEZ2")) = "" Then
                tsm_KUBEZ2.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_KUBEZ2")) = "T" Then
                    tsm_KUBEZ2.Checked = True
                Else
                    tsm_KUBEZ2.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_KUBEZ3")) = "" Then
                tsm_KUBEZ3.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_KUBEZ3")) = "T" Then
                    tsm_KUBEZ3.Checked = True
                Else
                    tsm_KUBEZ3.Checked = False
                End If
            End If

            ' tsm_KUERZEL, tsm_PLANER, tsm_KALKULIERT, tsm_GRUPPE, tsm_LOESCHSPERRE and
            ' tsm_DAT_ANL have no new-entry default, but an empty value also unchecks, so on a
            ' first load they end up like the items written as "F".
            If iBSStr(GetItemID(VORINHALT, "tsm_KUERZEL")) = "" Then
                tsm_KUERZEL.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_KUERZEL")) = "T" Then
                    tsm_KUERZEL.Checked = True
                Else
                    tsm_KUERZEL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_BAUHERR")) = "" Then
                tsm_BAUHERR.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_BAUHERR")) = "T" Then
                    tsm_BAUHERR.Checked = True
                Else
                    tsm_BAUHERR.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_PLANER")) = "" Then
                tsm_PLANER.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_PLANER")) = "T" Then
                    tsm_PLANER.Checked = True
                Else
                    tsm_PLANER.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_KALKULATOR")) = "" Then
                tsm_KALKULATOR.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_KALKULATOR")) = "T" Then
                    tsm_KALKULATOR.Checked = True
                Else
                    tsm_KALKULATOR.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_KALKULIERT")) = "" Then
                tsm_KALKULIERT.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_KALKULIERT")) = "T" Then
                    tsm_KALKULIERT.Checked = True
                Else
                    tsm_KALKULIERT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_SUBMISSION")) = "" Then
                tsm_SUBMISSION.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_SUBMISSION")) = "T" Then
                    tsm_SUBMISSION.Checked = True
                Else
                    tsm_SUBMISSION.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_UHRZEIT")) = "" Then
                tsm_UHRZEIT.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_UHRZEIT")) = "T" Then
                    tsm_UHRZEIT.Checked = True
                Else
                    tsm_UHRZEIT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_KOSTENSTELLE")) = "" Then
                tsm_KOSTENSTELLE.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_KOSTENSTELLE")) = "T" Then
                    tsm_KOSTENSTELLE.Checked = True
                Else
                    tsm_KOSTENSTELLE.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_GRUPPE")) = "" Then
                tsm_GRUPPE.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_GRUPPE")) = "T" Then
                    tsm_GRUPPE.Checked = True
                Else
                    tsm_GRUPPE.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_LOESCHSPERRE")) = "" Then
                tsm_LOESCHSPERRE.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_LOESCHSPERRE")) = "T" Then
                    tsm_LOESCHSPERRE.Checked = True
                Else
                    tsm_LOESCHSPERRE.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_DAT_ANL")) = "" Then
                tsm_DAT_ANL.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_DAT_ANL")) = "T" Then
                    tsm_DAT_ANL.Checked = True
                Else
                    tsm_DAT_ANL.Checked = False
                End If
            End If


            ' A new entry writes "T" here, so a first load leaves Me.BackColor alone even though
            ' the PR111 channels below default to 240.
            If iBSStr(GetItemID(VORINHALT, "tsm_FARBE_STANDARD")) = "" Then
                tsm_FARBE_STANDARD.Checked = True
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_FARBE_STANDARD")) = "T" Then
                    tsm_FARBE_STANDARD.Checked = True
                Else
                    tsm_FARBE_STANDARD.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_PVANZ_alt")) = "" Then
                tsm_PVANZ_alt.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_PVANZ_alt")) = "T" Then
                    tsm_PVANZ_alt.Checked = True
                Else
                    tsm_PVANZ_alt.Checked = False
                End If
            End If


            If iBSStr(GetItemID(VORINHALT, "tsm_ZEIHOE")) = "" Then
                tsm_ZEIHOE.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_ZEIHOE")) = "T" Then
                    tsm_ZEIHOE.Checked = True
                Else
                    tsm_ZEIHOE.Checked = False
                End If
            End If

            ' On an Integer, "= Nothing" tests for 0, so a result of 0 takes the default. Example:
            ' SAANZ_HB "0" yields 215. A channel saved as 0 therefore never comes back as 0.
            SAANZ_HR = iBSInt(GetItemID(VORINHALT, "SAANZ_HR"))
            If SAANZ_HR = Nothing Then SAANZ_HR = 255

            SAANZ_HG = iBSInt(GetItemID(VORINHALT, "SAANZ_HG"))
            If SAANZ_HG = Nothing Then SAANZ_HG = 255

            SAANZ_HB = iBSInt(GetItemID(VORINHALT, "SAANZ_HB"))
            If SAANZ_HB = Nothing Then SAANZ_HB = 215
            ' FromArgb throws for a channel outside 0..255, e.g. 300. The outer Catch then ends
            ' the method, and none of the settings below are applied.
            SAANZ_BC = Drawing.Color.FromArgb(255, SAANZ_HR, SAANZ_HG, SAANZ_HB)

            ' The same 0-means-default rule applies as for SAANZ. With the stored defaults 200,
            ' 255 and 200, PVANZ_BC becomes FromArgb(255, 200, 255, 200), an opaque light green.
            PVANZ_HR = iBSInt(GetItemID(VORINHALT, "PVANZ_HR"))
            If PVANZ_HR = Nothing Then PVANZ_HR = 200

            PVANZ_HG = iBSInt(GetItemID(VORINHALT, "PVANZ_HG"))
            If PVANZ_HG = Nothing Then PVANZ_HG = 255

            PVANZ_HB = iBSInt(GetItemID(VORINHALT, "PVANZ_HB"))
            If PVANZ_HB = Nothing Then PVANZ_HB = 200
            PVANZ_BC = Drawing.Color.FromArgb(255, PVANZ_HR, PVANZ_HG, PVANZ_HB)

            ' The PR111 channels are read and defaulted even when tsm_FARBE_STANDARD leaves the
            ' form colour untouched.
            PR111_HR = iBSInt(GetItemID(VORINHALT, "PR111_HR"))
            If PR111_HR = Nothing Then PR111_HR = 240

            PR111_HG = iBSInt(GetItemID(VORINHALT, "PR111_HG"))
            If PR111_HG = Nothing Then PR111_HG = 240

            PR111_HB = iBSInt(GetItemID(VORINHALT, "PR111_HB"))
            If PR111_HB = Nothing Then PR111_HB = 240

            ' When checked, BackColor keeps the form's existing colour.
            If tsm_FARBE_STANDARD.Checked = True Then
                '-> keine PR111-Hintergrundfarbe
            Else
                ' A PR111 channel outside 0 to 255 only throws here, on the unchecked path. While
                ' tsm_FARBE_STANDARD is checked, the stored channels are never passed to FromArgb,
                ' so a bad value stays unnoticed.
                Me.BackColor = Drawing.Color.FromArgb(255, PR111_HR, PR111_HG, PR111_HB)
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_MELI")) = "" Then
                tsm_MELI.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_MELI")) = "T" Then
                    tsm_MELI.Checked = True
                Else
                    tsm_MELI.Checked = False
                End If
            End If

            ' A row height of 0 gives 25, 35 and 40 respectively. SAANZ_ZH and PVANZ_ZH are not
            ' among the defaults written for a new entry, so a new entry always gets these
            ' fallbacks.
            dranz_zh = iBSInt(GetItemID(VORINHALT, "DRANZ_ZH"))
            If dranz_zh = Nothing Then dranz_zh = 25

            SAANZ_ZH = iBSInt(GetItemID(VORINHALT, "SAANZ_ZH"))
            If SAANZ_ZH = Nothing Then SAANZ_ZH = 35

            PVANZ_ZH = iBSInt(GetItemID(VORINHALT, "PVANZ_ZH"))
            If PVANZ_ZH = Nothing Then PVANZ_ZH = 40

            If iBSStr(GetItemID(VORINHALT, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If
            '-> Zeilenabstand
            If iBSStr(GetItemID(VORINHALT, "GRAD")) = "9" Then
                ' "8", and any value other than 9 to 12, checks tsm_08. The other GRAD items are
                ' not unchecked here.
                tsm_09.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            ' The fixed print widths also set the F11 label. "DYN" and unknown values leave F11's
            ' text unchanged.
            If iBSStr(GetItemID(VORINHALT, "tsm_DRUFA")) = "250" Then
                tsm_DRUFA_250.Checked = True
                F11.Text = "F11: Drucken [250]"
            ElseIf iBSStr(GetItemID(VORINHALT, "tsm_DRUFA")) = "255" Then
                tsm_DRUFA_255.Checked = True
                F11.Text = "F11: Drucken [255]"
            ElseIf iBSStr(GetItemID(VORINHALT, "tsm_DRUFA")) = "350" Then
                tsm_DRUFA_350.Checked = True
                F11.Text = "F11: Drucken [350]"
            ElseIf iBSStr(GetItemID(VORINHALT, "tsm_DRUFA")) = "370" Then
                tsm_DRUFA_370.Checked = True
                F11.Text = "F11: Drucken [370]"
            ElseIf iBSStr(GetItemID(VORINHALT, "tsm_DRUFA")) = "DYN" Then
                tsm_DRUFA_DYN.Checked = True
            Else
                ' An absent tsm_DRUFA, as in a new entry, ends here with the dynamic item checked
                ' and F11's text left as it was.
                tsm_DRUFA_DYN.Checked = True
            End If

            If iBSStr(GetItemID(VORINHALT, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            ' EXART_EXCEL and EXART_PDF are read separately, so a stored "T" for both checks both
            ' items. A new entry writes "T" and "F" and therefore starts with Excel only.
            If iBSStr(GetItemID(VORINHALT, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(VORINHALT, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If


            If iBSStr(GetItemID(VORINHALT, "SU_ANF")) = "" Then
                tsm_ADR_SUANF.Checked = True
            Else
                If iBSStr(GetItemID(VORINHALT, "SU_ANF")) = "T" Then
                    tsm_ADR_SUANF.Checked = True
                Else
                    tsm_ADR_SUANF.Checked = False
                End If
            End If

            ' ADR_IDENT is not among the new-entry defaults, so a first load leaves the item
            ' unchecked, and the block below hides the three extra labels without moving anything.
            If iBSStr(GetItemID(VORINHALT, "ADR_IDENT")) = "" Then
                tsm_ADR_IDENT.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "ADR_IDENT")) = "T" Then
                    tsm_ADR_IDENT.Checked = True
                Else
                    tsm_ADR_IDENT.Checked = False
                End If
            End If

            ' The shift is relative to the current bounds. Each pass moves BAUHERR, PLANUNG and
            ' H_BIETER 50 px right and narrows them by 50 px, so running this block twice on the
            ' same form shifts them 100 px.
            If tsm_ADR_IDENT.Checked = True Then
                BAUHERR1.Visible = True
                BAUHERR.Location = New Point(BAUHERR.Location.X + 50, BAUHERR.Location.Y)
                BAUHERR.Width = BAUHERR.Width - 50
                BAUHERR2.Visible = True
                PLANUNG.Location = New Point(PLANUNG.Location.X + 50, PLANUNG.Location.Y)
                PLANUNG.Width = PLANUNG.Width - 50
                BIETER.Visible = True
                H_BIETER.Location = New Point(H_BIETER.Location.X + 50, H_BIETER.Location.Y)
                H_BIETER.Width = H_BIETER.Width - 50
            Else
                ' On this path the three labels are hidden, but BAUHERR, PLANUNG and H_BIETER are
                ' not moved or widened back, so a shift applied by an earlier run of this block
                ' stays.
                BAUHERR1.Visible = False
                BAUHERR2.Visible = False
                BIETER.Visible = False
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_PROFAV_KUBEZ2")) = "" Then
                tsm_PROFAV_KUBEZ2.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_PROFAV_KUBEZ2")) = "T" Then
                    tsm_PROFAV_KUBEZ2.Checked = True
                Else
                    tsm_PROFAV_KUBEZ2.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_PROFAV_KUBEZ3")) = "" Then
                tsm_PROFAV_KUBEZ3.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_PROFAV_KUBEZ3")) = "T" Then
                    tsm_PROFAV_KUBEZ3.Checked = True
                Else
                    tsm_PROFAV_KUBEZ3.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_PROFAV_KUERZEL")) = "" Then
                tsm_PROFAV_KUERZEL.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_PROFAV_KUERZEL")) = "T" Then
                    tsm_PROFAV_KUERZEL.Checked = True
                Else
                    tsm_PROFAV_KUERZEL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_SSL")) = "" Then
                tsm_SSL.Checked = True
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_SSL")) = "T" Then
                    tsm_SSL.Checked = True
                Else
                    tsm_SSL.Checked = False
                End If
            End If

            '-> Batch entfernen
            If iBSStr(GetItemID(VORINHALT, "tsm_BATCH")) = "" Then
                tsm_BATCH.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_BATCH")) = "T" Then
                    tsm_BATCH.Checked = True
                Else
                    tsm_BATCH.Checked = False
                End If
            End If
            ' This overrides the value just read, so tsm_BATCH always ends up unchecked.
            tsm_BATCH.Checked = False

            If iBSStr(GetItemID(VORINHALT, "tsm_ENTER")) = "" Then
                tsm_ENTER.Checked = True
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_ENTER")) = "T" Then
                    tsm_ENTER.Checked = True
                Else
                    tsm_ENTER.Checked = False
                End If
            End If
            ' This overrides the value just read, so tsm_ENTER always ends up checked.
            tsm_ENTER.Checked = True

            If iBSStr(GetItemID(VORINHALT, "tsm_PROENDE")) = "" Then
                tsm_PROENDE.Checked = True
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_PROENDE")) = "T" Then
                    tsm_PROENDE.Checked = True
                Else
                    tsm_PROENDE.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_SUBSORT")) = "" Then
                tsm_SUBSORT.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_SUBSORT")) = "T" Then
                    tsm_SUBSORT.Checked = True
                Else
                    tsm_SUBSORT.Checked = False
                End If
            End If

            ' Unlike the other flags there is no empty branch; only "T" checks it.
            If iBSStr(GetItemID(VORINHALT, "tsm_LEPRO")) = "T" Then
                tsm_LEPRO.Checked = True
            Else
                tsm_LEPRO.Checked = False
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_RTF")) = "" Then
                tsm_RTF.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_RTF")) = "T" Then
                    tsm_RTF.Checked = True
                Else
                    tsm_RTF.Checked = False
                End If
            End If
            ' RTF_AKTIV is only switched on here, never off. An earlier True stays when tsm_RTF is
            ' unchecked.
            If tsm_RTF.Checked = True And BAR_Global.RTF_AKTIV = False Then BAR_Global.RTF_AKTIV = True

            If iBSStr(GetItemID(VORINHALT, "tsm_F_ST")) = "" Then
                tsm_F_ST.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_F_ST")) = "T" Then
                    tsm_F_ST.Checked = True
                Else
                    tsm_F_ST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_F_PERM")) = "" Then
                tsm_F_PERM.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_F_PERM")) = "T" Then
                    tsm_F_PERM.Checked = True
                Else
                    tsm_F_PERM.Checked = False
                End If
            End If

            ' All four display items are cleared first, so exactly one ends up checked. An unknown
            ' or empty value falls back to the list view.
            tsm_ANZ_LI.Checked = False
            tsm_ANZ_GR.Checked = False
            tsm_ANZ_ST.Checked = False
            tsm_ANZ_AG.Checked = False
            ' A new entry stores "L" and shows the list view. Example: "G" checks tsm_ANZ_GR, and
            ' any text not in the list, such as "X", falls back to the list view.
            If iBSStr(GetItemID(VORINHALT, "ANZEIGE")) = "L" Then
                tsm_ANZ_LI.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "ANZEIGE")) = "S" Then
                tsm_ANZ_ST.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "ANZEIGE")) = "A" Then
                tsm_ANZ_AG.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "ANZEIGE")) = "G" Then
                tsm_ANZ_GR.Checked = True
            Else
                tsm_ANZ_LI.Checked = True
            End If

            ' The colour items are not cleared first. Anything other than "B" or "G" checks black.
            If iBSStr(GetItemID(VORINHALT, "FARBELIST")) = "B" Then
                ' A new entry has no FARBELIST key and checks the black item. Because the colour
                ' items are not cleared first, a check set earlier on one of them stays alongside
                ' the new one.
                tsm_ANZ_LI_FARBE_BLUE.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "FARBELIST")) = "G" Then
                tsm_ANZ_LI_FARBE_GRUEN.Checked = True
            Else
                tsm_ANZ_LI_FARBE_BLACK.Checked = True
            End If

            '-> ANZEIGE_AB 
            If iBSStr(GetItemID(VORINHALT, "ANZEIGE_AB")) = "" Then
                ' A non-empty unknown value checks none of the range items.
                tsm_ANZ_LI_ALL.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "ANZEIGE_AB")) = "ALL" Then
                tsm_ANZ_LI_ALL.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "ANZEIGE_AB")) = "LJA" Then
                tsm_ANZ_LI_LJA.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "ANZEIGE_AB")) = "LHJ" Then
                tsm_ANZ_LI_LHJ.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "ANZEIGE_AB")) = "LVJ" Then
                tsm_ANZ_LI_LVJ.Checked = True
            ElseIf iBSStr(GetItemID(VORINHALT, "ANZEIGE_AB")) = "100" Then
                tsm_ANZ_LI_100.Checked = True
            End If

            ' The ranges count back 365, 180 and 90 days from today, not calendar periods. The
            ' labels show day.month.year without leading zeros.
            Dim datLJ As Date = System.DateTime.Today.AddDays(-365)
            Dim datLHJ As Date = System.DateTime.Today.AddDays(-180)
            Dim datLVJ As Date = System.DateTime.Today.AddDays(-90)

            tsm_ANZ_LI_LJA.Text = "Ab dem " & datLJ.Day & "." & datLJ.Month & "." & datLJ.Year
            tsm_ANZ_LI_LHJ.Text = "Ab dem " & datLHJ.Day & "." & datLHJ.Month & "." & datLHJ.Year
            tsm_ANZ_LI_LVJ.Text = "Ab dem " & datLVJ.Day & "." & datLVJ.Month & "." & datLVJ.Year

            If iBSStr(GetItemID(VORINHALT, "tsm_PRLIST")) = "" Then
                tsm_PRLIST.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_PRLIST")) = "T" Then
                    tsm_PRLIST.Checked = True
                Else
                    tsm_PRLIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AD_ALL_IDENT")) = "" Then
                tsm_AD_ALL_IDENT.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AD_ALL_IDENT")) = "T" Then
                    tsm_AD_ALL_IDENT.Checked = True
                Else
                    tsm_AD_ALL_IDENT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_AD_ALL_NAME")) = "" Then
                tsm_AD_ALL_NAME.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AD_ALL_NAME")) = "T" Then
                    tsm_AD_ALL_NAME.Checked = True
                Else
                    tsm_AD_ALL_NAME.Checked = False
                End If
            End If
            ' At least one of IDENT and NAME stays checked; NAME is checked when both are off.
            If tsm_AD_ALL_IDENT.Checked = False And tsm_AD_ALL_NAME.Checked = False Then
                tsm_AD_ALL_NAME.Checked = True
            End If

            ' tsm_AD_ALL_KDNR is outside the IDENT/NAME rule above and may end up unchecked
            ' together with any combination of those two.
            If iBSStr(GetItemID(VORINHALT, "tsm_AD_ALL_KDNR")) = "" Then
                tsm_AD_ALL_KDNR.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AD_ALL_KDNR")) = "T" Then
                    tsm_AD_ALL_KDNR.Checked = True
                Else
                    tsm_AD_ALL_KDNR.Checked = False
                End If
            End If

            ' The remaining flags up to tsm_ANZ_LI_ALL_SO have no new-entry default and follow the
            ' usual rule, so on a first load they are all unchecked.
            If iBSStr(GetItemID(VORINHALT, "tsm_AUTO")) = "" Then
                tsm_AUTO.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_AUTO")) = "T" Then
                    tsm_AUTO.Checked = True
                Else
                    tsm_AUTO.Checked = False
                End If
            End If
            If iBSStr(GetItemID(VORINHALT, "tsm_DOCK")) = "" Then
                tsm_DOCK.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_DOCK")) = "T" Then
                    tsm_DOCK.Checked = True
                Else
                    tsm_DOCK.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_SSL_TX")) = "" Then
                tsm_SSL_TX.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_SSL_TX")) = "T" Then
                    tsm_SSL_TX.Checked = True
                Else
                    tsm_SSL_TX.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_SSL_F9")) = "" Then
                tsm_SSL_F9.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_SSL_F9")) = "T" Then
                    tsm_SSL_F9.Checked = True
                Else
                    tsm_SSL_F9.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VORINHALT, "tsm_ANZ_LI_ALL_SO")) = "" Then
                tsm_ANZ_LI_ALL_SO.Checked = False
            Else
                If iBSStr(GetItemID(VORINHALT, "tsm_ANZ_LI_ALL_SO")) = "T" Then
                    tsm_ANZ_LI_ALL_SO.Checked = True
                Else
                    tsm_ANZ_LI_ALL_SO.Checked = False
                End If
            End If

            '-> Skalierung Fenster und Splitter
            Dim wert_as As Integer = 0
            ' Each fallback applies to a result of 0. SPLITTER_VRE instead falls back to half its
            ' own width.
            Try
                wert_as = iBSInt(GetItemID(VORINHALT, "SPLITTER_VER"))
                ' wert_as is reassigned from the stored text at the start of every splitter step,
                ' so no value carries over from one splitter to the next. As with the colour
                ' channels, a stored 0 cannot be told apart from a missing key: SPLITTER_VER "0"
                ' becomes 500.
                If wert_as = Nothing Then wert_as = 500
                ' SplitterDistance throws when the value lies outside the range allowed by
                ' Panel1MinSize, Panel2MinSize and the container's size. The Catch below then
                ' takes over for all splitters, not just this one.
                Me.SPLITTER_VER.SplitterDistance = wert_as
                ' The RSplitter_ fields keep the distance actually applied, read back after
                ' setting.
                RSplitter_VER = SPLITTER_VER.SplitterDistance

                wert_as = iBSInt(GetItemID(VORINHALT, "SPLITTER_HLI"))
                If wert_as = Nothing Then wert_as = 580
                ' A stored 581 is read as 580.
                If wert_as = 581 Then wert_as = 580
                Me.SPLITTER_HLI.SplitterDistance = wert_as
                RSplitter_HLI = SPLITTER_HLI.SplitterDistance

                wert_as = iBSInt(GetItemID(VORINHALT, "SPLITTER_RV1"))
                If wert_as = Nothing Then wert_as = 200
                ' The distances are applied one after another. If, say, SPLITTER_RV2 throws, VER,
                ' HLI and RV1 have already taken their stored values, but the Catch then
                ' overwrites all seven with fixed numbers, so a partial restore never remains.
                Me.SPLITTER_RV1.SplitterDistance = wert_as
                RSplitter_RV1 = SPLITTER_RV1.SplitterDistance

                wert_as = iBSInt(GetItemID(VORINHALT, "SPLITTER_RV2"))
                If wert_as = Nothing Then wert_as = 300
                Me.SPLITTER_RV2.SplitterDistance = wert_as
                RSplitter_RV2 = SPLITTER_RV2.SplitterDistance

                wert_as = iBSInt(GetItemID(VORINHALT, "SPLITTER_RV3"))
                If wert_as = Nothing Then wert_as = 150
                Me.SPLITTER_RV3.SplitterDistance = wert_as
                RSplitter_RV3 = SPLITTER_RV3.SplitterDistance

                wert_as = iBSInt(GetItemID(VORINHALT, "SPLITTER_VRE"))
                ' CInt rounds half to even. A width of 745 gives 372.5 and then 372.
                If wert_as = Nothing Then wert_as = CInt(SPLITTER_VRE.Width / 2)
                Me.SPLITTER_VRE.SplitterDistance = wert_as
                RSplitter_VRE = SPLITTER_VRE.SplitterDistance

                wert_as = iBSInt(GetItemID(VORINHALT, "SPLITTER_HRE"))
                If wert_as = Nothing Then wert_as = 380
                Me.SPLITTER_HRE.SplitterDistance = wert_as
                RSplitter_HRE = SPLITTER_HRE.SplitterDistance

                ' Above 700 the B_AUFAB button shows the up arrow; 700 and below show the down
                ' arrow.
                If SPLITTER_HRE.SplitterDistance > 700 Then
                    B_AUFAB.Image = My.Resources.up_16
                Else
                    B_AUFAB.Image = My.Resources.down_16
                End If

            Catch ex As Exception
                ' Any splitter value outside its allowed range lands here. All seven splitters get
                ' fixed values, and the method goes on with the borders, L_HOLE_SA and the rest.
                ' SPLITTER_VER gets 360 here but 500 as the stored-value fallback.
                SPLITTER_VER.SplitterDistance = 360
                ' These fixed distances can themselves be out of range, for instance on a very
                ' small form. Nothing inside this Catch handles that, so the exception reaches the
                ' outer Catch and the method ends before L_HOLE_SA is called.
                SPLITTER_HLI.SplitterDistance = 580
                SPLITTER_RV1.SplitterDistance = 200
                SPLITTER_RV2.SplitterDistance = 300
                SPLITTER_RV3.SplitterDistance = 150
                SPLITTER_VRE.SplitterDistance = 373
                SPLITTER_HRE.SplitterDistance = 380
                RSplitter_HLI = SPLITTER_HLI.SplitterDistance
                RSplitter_VER = SPLITTER_VER.SplitterDistance
                RSplitter_RV1 = SPLITTER_RV1.SplitterDistance
                RSplitter_RV2 = SPLITTER_RV2.SplitterDistance
                RSplitter_RV3 = SPLITTER_RV3.SplitterDistance
                RSplitter_VRE = SPLITTER_VRE.SplitterDistance
                RSplitter_HRE = SPLITTER_HRE.SplitterDistance
            End Try

            '-> Spalten splitter studioausgabe Version 2
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
            ' L_HOLE_SA gets the same key/value text, so its keys live in this form and user's
            ' DRVOR row.
            SPLITTER_HLI.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_RV1.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_RV2.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_VRE.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HRE.BorderStyle = BorderStyle.FixedSingle

            '-> Holen Vorgaben für das Saldoprogramm über die Untermenüpunkte des Hauptmenüpunkt SALDO
            L_HOLE_SA(VORINHALT)
        Catch ex As Exception
            ' Any exception in the preference block above ends the method without a message. Grid
            ' layout, Bauakte, user record, project and the F7/F8 colours below are then not
            ' loaded, and KeinTrigger may stay True.
            Exit Sub
        End Try


        '-> Übergabe des Gridlayout von Standard nach iGridlayout.dld
        Try
            ' Any error in this query is taken to mean that GLCFG_GRID does not exist, and the
            ' Catch tries to create it. BENUTZER is upper-cased here but not in the KAVOR and
            ' KAUSER queries.
            Dim DTSE As DataTable = Nothing
            Dim CMDSE As New Odbc.OdbcCommand
            With CMDSE
                .Parameters.Clear()
                ' GLCFG_GRID is queried over cnnPGMDBIBS, not over the cnnPGMKAIBS connection used
                ' for KAVOR, so a failure of this connection alone leads into the Catch below
                ' without affecting the preference block above.
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLCFG_GRID WHERE PROGRAMM = ? AND BENUTZER = ? AND FIRMA = ? AND GRIDNAME = ? AND LAYOUTNAME = ?"
                ' The parameters are added in the order of the five ? marks: PROGRAMM, BENUTZER,
                ' FIRMA, GRIDNAME, LAYOUTNAME. Since ODBC binds them by position, reordering these
                ' lines would compare each value with the wrong column.
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER.ToUpper
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                .Parameters.Add("GRIDNAME", Odbc.OdbcType.Char).Value = "PRANZ"
                .Parameters.Add("LAYOUTNAME", Odbc.OdbcType.Char).Value = "STANDARD"
                .CommandType = CommandType.Text
                daGLCFG_GRID.SelectCommand = CMDSE
                ' The table is cleared before Fill. When Fill throws, it stays empty and the
                ' column check below is skipped.
                dtGLCFG_GRID.Clear()
                daGLCFG_GRID.Fill(dtGLCFG_GRID)
            End With
        Catch ex As Exception
            '-> tabelle neu anlegen
            Dim cmd As New Odbc.OdbcCommand
            With cmd
                .Parameters.Clear()
                Try
                    .Connection = cnnPGMDBIBS
                    ' "MSS" stores DATEN as VARCHAR(MAX), and every other type as CLOB. The key
                    ' columns are the same in both.
                    If AppVar.DBIBS_DBTYP = "MSS" Then
                        .CommandText = "CREATE TABLE GLCFG_GRID " & _
                                                                     "(FIRMA NUMBER(3) NOT NULL, " & _
                                                                     "PROGRAMM VARCHAR2(35) NOT NULL, " & _
                                                                     "BENUTZER VARCHAR2(35) NOT NULL, " & _
                                                                     "GRIDNAME VARCHAR2(35) NOT NULL, " & _
                                                                     "LAYOUTNAME VARCHAR2(35) NOT NULL, " & _
                                                                     "DATEN VARCHAR(MAX), " & _
                                                                    "CONSTRAINT GLCFG_GRID_PR PRIMARY KEY(FIRMA, PROGRAMM, BENUTZER, GRIDNAME, LAYOUTNAME))"

                    Else
                        .CommandText = "CREATE TABLE GLCFG_GRID " & _
                                                                     "(FIRMA NUMBER(3) NOT NULL, " & _
                                                                     "PROGRAMM VARCHAR2(35) NOT NULL, " & _
                                                                     "BENUTZER VARCHAR2(35) NOT NULL, " & _
                                                                     "GRIDNAME VARCHAR2(35) NOT NULL, " & _
                                                                     "LAYOUTNAME VARCHAR2(35) NOT NULL, " & _
                                                                     "DATEN CLOB, " & _
                                                                    "CONSTRAINT GLCFG_GRID_PR PRIMARY KEY(FIRMA, PROGRAMM, BENUTZER, GRIDNAME, LAYOUTNAME))"
                    End If
                    .CommandType = CommandType.Text
                    ' Errors from CREATE TABLE are swallowed, and the message below is shown in
                    ' either case.
                    .ExecuteNonQuery()
                Catch ex1 As Exception
                End Try
            End With
            ' ASKText is rebuilt from empty, so no keys from an earlier ASK call carry over.
            ' DollarStatus is reset to 0 before ASK is called.
            ASKText = ""
            ' All twelve T and B keys are written, even those left empty, so ASKText holds a
            ' complete set of keys; only T0 carries the message and B0 the single "OK" entry.
            PutItemID(ASKText, "T0", "Die Tabelle 'GLCFG_GRID' wurde neu angelgt!")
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
            ASK()
        End Try
        ' Only a saved PRANZ layout changes these menu items; without one, the KAVOR flags above
        ' stand.
        If dtGLCFG_GRID.Rows.Count > 0 Then
            ' ToString turns a DBNull DATEN into an empty string, which matches no key, so every
            ' item below keeps its KAVOR value.
            Dim strDaten As String = dtGLCFG_GRID.Rows(0)("DATEN").ToString
            ' iDaten and strAbschnitt are shared by all the key scans below. Each scan assigns
            ' both before testing, and a failed Substring jumps to its Catch before the test, so a
            ' stale window from an earlier key is never examined.
            Dim iDaten As Integer = 0
            Dim strAbschnitt As String = ""

            iDaten = 0
            strAbschnitt = ""
            Try
                ' IndexOf gives -1 for a missing key, and Substring then throws. It also throws
                ' when the key starts fewer than 100 characters before the end. Both land in the
                ' empty Catch and leave the item unchanged. The HIDDEN tag is looked for only
                ' within those 100 characters.
                iDaten = strDaten.IndexOf("<KEY>STATUS</KEY>")
                strAbschnitt = strDaten.Substring(iDaten, 100)
                ' A visible column checks its item, but a hidden one never unchecks it. A flag
                ' already checked from KAVOR above therefore stays checked.
                If strAbschnitt.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_STATUS.Checked = True
                End If
            Catch ex As Exception
            End Try
            Try
                ' Example for the same scan: with "<KEY>KUBEZ2</KEY>" at index 1200 of a
                ' 2000-character text, only characters 1200 to 1299 are searched. If the HIDDEN
                ' tag lies further away, the column counts as visible and tsm_KUBEZ2 is checked.
                iDaten = strDaten.IndexOf("<KEY>KUBEZ2</KEY>")
                strAbschnitt = strDaten.Substring(iDaten, 100)
                If strAbschnitt.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_KUBEZ2.Checked = True
                End If
            Catch ex As Exception
            End Try
            Try
                iDaten = strDaten.IndexOf("<KEY>KUBEZ3</KEY>")
                strAbschnitt = strDaten.Substring(iDaten, 100)
                If strAbschnitt.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_KUBEZ3.Checked = True
                End If
            Catch ex As Exception
            End Try
            Try
                ' IndexOf returns the first occurrence only, so if the BAUHERR key tag appears
                ' more than once in DATEN, only the window after the first one decides.
                iDaten = strDaten.IndexOf("<KEY>BAUHERR</KEY>")
                strAbschnitt = strDaten.Substring(iDaten, 100)
                If strAbschnitt.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_BAUHERR.Checked = True
                End If
            Catch ex As Exception
            End Try
            Try
                ' String.IndexOf with a single string argument compares case-sensitively, so a tag
                ' written as "<key>PLANER</key>" is not found and tsm_PLANER keeps its KAVOR
                ' value.
                iDaten = strDaten.IndexOf("<KEY>PLANER</KEY>")
                strAbschnitt = strDaten.Substring(iDaten, 100)
                If strAbschnitt.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_PLANER.Checked = True
                End If
            Catch ex As Exception
            End Try
            Try
                ' The search text includes the closing tag, so "<KEY>KALKULATOR</KEY>" and
                ' "<KEY>KALKULIERT</KEY>" cannot match each other even though both begin with
                ' "KALKUL".
                iDaten = strDaten.IndexOf("<KEY>KALKULATOR</KEY>")
                strAbschnitt = strDaten.Substring(iDaten, 100)
                If strAbschnitt.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_KALKULATOR.Checked = True
                End If
            Catch ex As Exception
            End Try
            Try
                iDaten = strDaten.IndexOf("<KEY>KALKULIERT</KEY>")
                strAbschnitt = strDaten.Substring(iDaten, 100)
                If strAbschnitt.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_KALKULIERT.Checked = True
                End If
            Catch ex As Exception
            End Try
            Try
                iDaten = strDaten.IndexOf("<KEY>SUBMISSION</KEY>")
                strAbschnitt = strDaten.Substring(iDaten, 100)
                If strAbschnitt.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_SUBMISSION.Checked = True
                End If
            Catch ex As Exception
            End Try
            Try
                iDaten = strDaten.IndexOf("<KEY>UHRZEIT</KEY>")
                strAbschnitt = strDaten.Substring(iDaten, 100)
                If strAbschnitt.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_UHRZEIT.Checked = True
                End If
            Catch ex As Exception
            End Try
            Try
                iDaten = strDaten.IndexOf("<KEY>KOSTENSTELLE</KEY>")
                strAbschnitt = strDaten.Substring(iDaten, 100)
                If strAbschnitt.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_KOSTENSTELLE.Checked = True
                End If
            Catch ex As Exception
            End Try
            Try
                iDaten = strDaten.IndexOf("<KEY>GRUPPE</KEY>")
                strAbschnitt = strDaten.Substring(iDaten, 100)
                If strAbschnitt.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_GRUPPE.Checked = True
                End If

            Catch ex As Exception
            End Try
            Try
                ' The layout key ANLAGE maps to tsm_DAT_ANL.
                iDaten = strDaten.IndexOf("<KEY>ANLAGE</KEY>")
                strAbschnitt = strDaten.Substring(iDaten, 100)
                If strAbschnitt.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_DAT_ANL.Checked = True
                End If
            Catch ex As Exception
            End Try
            Try
                ' Each scan touches only its own item, so the order of these blocks, with KUERZEL
                ' and LOESCHSPERRE after ANLAGE, has no effect on the result.
                iDaten = strDaten.IndexOf("<KEY>KUERZEL</KEY>")
                strAbschnitt = strDaten.Substring(iDaten, 100)
                If strAbschnitt.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_KUERZEL.Checked = True
                End If
            Catch ex As Exception
            End Try
            Try
                iDaten = strDaten.IndexOf("<KEY>LOESCHSPERRE</KEY>")
                strAbschnitt = strDaten.Substring(iDaten, 100)
                If strAbschnitt.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_LOESCHSPERRE.Checked = True
                End If
            Catch ex As Exception
            End Try

            ' The column menu is hidden only when a saved layout exists.
            tsm_SPALTEN.Visible = False '-> ab jetzt mit Gridlayout programmgesteuert

            ' The jump lands on the statement that would follow anyway, so the paths with and
            ' without a saved layout both continue at KAY010.
            GoTo KAY010
        End If



' Reached whether or not GLCFG_GRID held a layout, and also after the table was created and the
' message shown; only a failure in the preference block ends the method before this point.
KAY010:
        '-> BauakteName holen nach erfolgter Anmeldung
        PaCmd.Parameters.Clear()
        ' PaCmd is reused here and disposed at End Using, while daKAVOR.SelectCommand still refers
        ' to it.
        Using PaCmd
            With PaCmd
                Dim PaDa2 As Odbc.OdbcDataAdapter
                Dim PaDt2 As DataTable

                Try
                    .Connection = cnnPGMKAIBS
                    ' The shared row uses PROGRAMM "GLOBAL" and BENUTZER "ALLE", read with the
                    ' same positional parameters as above.
                    .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                    ' The parameters were cleared just before the Using, so these two are the only
                    ' ones and bind to the two ? marks in this order.
                    .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                    .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                    .CommandType = CommandType.Text

                    daKAVOR.SelectCommand = PaCmd
                    ' dtKAVOR is cleared here. From now on it holds the GLOBAL/ALLE row, not this
                    ' user's preference row read above.
                    dtKAVOR.Clear()
                    daKAVOR.Fill(dtKAVOR)
                    ' GLOBAL_INI receives the shared row's DRVOR text, and its BAUAKTE key is read
                    ' with GetItemID in the same way as the user's keys.
                    Dim GLOBAL_INI As String = ""
                    If daKAVOR.Fill(dtKAVOR) = 0 Then
                        ' Without a global row, Bauakte is empty and GB_BAK keeps its text.
                        BAR_Global.BAUAKTE = ""
                    Else
                        ' As on the user's row, CStr throws for a DBNull DRVOR; the Catch below
                        ' then ends the method, so no Bauakte, user record or project is read.
                        GLOBAL_INI = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
                        BAR_Global.BAUAKTE = iBSStr(GetItemID(GLOBAL_INI, "BAUAKTE")).Trim
                        ' Example: a global row whose text has no BAUAKTE key sets BAUAKTE to ""
                        ' and GB_BAK to "Bauakte: " with nothing after it.
                        GB_BAK.Text = "Bauakte: " & BAR_Global.BAUAKTE
                    End If
                Catch ex As Exception
                    ' A failure here ends the method before the company Bauakte, user record and
                    ' project are read.
                    Exit Sub
                End Try
            End With
        End Using

        ' dam is the adapter for the KASFIT lookup. The KAUSER block below opens a With on it too,
        ' but fills through BAR_Global.daKAUSER instead.
        Dim dam As New Odbc.OdbcDataAdapter
        Dim dtm As New DataTable

        With dam
            Using cmd As New Odbc.OdbcCommand
                Try
                    cmd.Connection = cnnPGMKAIBS
                    ' A non-empty BAUAKTE in the company's KASFIT row overrides the global value.
                    ' Errors in this lookup are ignored.
                    cmd.CommandText = "SELECT * FROM KASFIT WHERE FIRMA = ?"
                    cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                    cmd.CommandType = CommandType.Text
                    .SelectCommand = cmd
                    ' A fresh DataTable for this Fill means that no row from an earlier use of dtm
                    ' can count toward the check below.
                    dtm = New DataTable
                    .Fill(dtm)
                    If dtm.Rows.Count > 0 Then
                        ' A blank or whitespace-only BAUAKTE is ignored after Trim. Example: a
                        ' value of two spaces trims to empty, so BAR_Global.BAUAKTE and GB_BAK
                        ' keep the value from the GLOBAL/ALLE row.
                        If iBSStr(dtm.Rows(0).Item("BAUAKTE")).Trim <> "" Then
                            BAR_Global.BAUAKTE = iBSStr(dtm.Rows(0).Item("BAUAKTE")).Trim
                            GB_BAK.Text = "Bauakte: " & BAR_Global.BAUAKTE
                        End If
                    End If
                Catch ex As Exception
                End Try
            End Using

        End With

        '-> Benutzer einlesen
        With dam
            Using cmd As New Odbc.OdbcCommand
                Try
                    cmd.Connection = cnnPGMKAIBS
                    cmd.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
                    cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                    cmd.CommandType = CommandType.Text
                    ' daKAUSER and dtKAUSER live in BAR_Global, so the SelectCommand and the
                    ' commands built below stay attached to that shared adapter after this method
                    ' ends.
                    BAR_Global.daKAUSER.SelectCommand = cmd
                    BAR_Global.dtKAUSER.Clear()
                    BAR_Global.daKAUSER.Fill(BAR_Global.dtKAUSER)
                    Dim DTMCB As Odbc.OdbcCommandBuilder
                    ' As with KAVOR, the builder is created only after SelectCommand is set,
                    ' because it derives its statements from that query; missing key information
                    ' makes the update or delete generation throw, and the Catch then ends the
                    ' method.
                    DTMCB = New Odbc.OdbcCommandBuilder(BAR_Global.daKAUSER)
                    BAR_Global.daKAUSER.InsertCommand = DTMCB.GetInsertCommand(True)
                    BAR_Global.daKAUSER.UpdateCommand = DTMCB.GetUpdateCommand(True)
                    BAR_Global.daKAUSER.DeleteCommand = DTMCB.GetDeleteCommand(True)
                    ' A user without a KAUSER row gets one with PROJEKT "0", written at once.
                    ' Rows(0) below therefore exists whenever no exception occurred.
                    If BAR_Global.dtKAUSER.Rows.Count = 0 Then
                        DTMRow = BAR_Global.dtKAUSER.NewRow
                        ' "0" is also the text that the KABPRO fallback compares against with ">".
                        ' A new user's project "0" is therefore found by the first lookup only if
                        ' a project numbered "0" exists; otherwise the fallback picks another one.
                        DTMRow("PROJEKT") = "0"
                        DTMRow("BENUTZER") = AppVar.BENUTZER
                        BAR_Global.dtKAUSER.Rows.Add(DTMRow)
                        ' Update runs the InsertCommand built just above, so the row is in the
                        ' database before PROJEKT is read; on the next load this user's row is
                        ' found and this branch is skipped.
                        BAR_Global.daKAUSER.Update(BAR_Global.dtKAUSER)
                    End If
                    ' PROJEKT is read as text and trimmed; the KABPRO lookup below matches it
                    ' against NUMMER.
                    BAR_Global.PROJEKT_NR = iBSStr(BAR_Global.dtKAUSER.Rows(0).Item("PROJEKT")).Trim
                Catch ex As Exception
                    Dim fm As GL.Fehlermeldung
                    fm = New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    ' On error, the message object is created and the method ends. The project
                    ' lookup, the F7/F8 colours and the admin menu states are skipped.
                    Exit Sub
                End Try
            End Using
        End With

        ' PROJEKT_AKT starts equal to PROJEKT_NR and changes with it only in the fallback below.
        BAR_Global.PROJEKT_AKT = BAR_Global.PROJEKT_NR

        '-> Das aktulle Projekt rausholen
        Using DACMDX As New Odbc.OdbcCommand
            With DACMDX
                Try
                    .Parameters.Clear()
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                    ' This uses BAR_Global.PR_FIRMA, not AppVar.FIRMA as the KASFIT query does.
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    ' NUMMER is passed as text, after the Trim applied when PROJEKT was read.
                    ' Example: a stored PROJEKT of " 42 " is matched as "42".
                    .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    .CommandType = CommandType.Text
                    daKABPRO.SelectCommand = DACMDX
                    ' dtKABPRO is not cleared before either Fill, so rows already in it count for
                    ' the checks below.
                    daKABPRO.Fill(dtKABPRO)
                    If dtKABPRO.Rows.Count = 0 Then
                        '-->das letzte Projekt laden
                        DACMDX.Parameters.Clear()
                        ' The same command object is reused, so its parameters are cleared above
                        ' before the two for the fallback query are added in the order of its ?
                        ' marks.
                        DACMDX.Connection = cnnPGMKAIBS
                        ' This fallback applies when the stored project is not found. It takes any
                        ' project of that company whose NUMMER compares as text greater than "0".
                        ' There is no ORDER BY, so which row comes first is up to the database.
                        DACMDX.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER > ?"
                        DACMDX.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        ' Example of the text comparison: with NUMMER values "0" and "1005", only
                        ' "1005" qualifies; "05" would qualify as well, since it sorts after "0"
                        ' as text.
                        DACMDX.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                        DACMDX.CommandType = CommandType.Text
                        daKABPRO.SelectCommand = DACMDX
                        daKABPRO.Fill(dtKABPRO)
                        If dtKABPRO.Rows.Count > 0 Then
                            ' This branch is only entered when dtKABPRO was empty after the first
                            ' Fill, so Rows(0) is the first row of the fallback result.
                            BAR_Global.PROJEKT_NR = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
                            BAR_Global.PROJEKT_AKT = BAR_Global.PROJEKT_NR
                        End If
                    End If
                Catch ex As Exception
                    Dim fm1 As GL.Fehlermeldung
                    ' Errors here are reported, but the method continues with the project number
                    ' from KAUSER.
                    fm1 = New GL.Fehlermeldung(New StackTrace, ex, False, "")
                End Try
            End With
        End Using

        ' The F7 and F8 buttons take F7_FARBE_V/H and F8_FARBE_V/H, not the F7Farbe and F8Farbe
        ' values read above.
        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H
        F8.ForeColor = BAR_Global.F8_FARBE_V
        F8.BackColor = BAR_Global.F8_FARBE_H

        '-> editing GLTRANSLATE
        tsm_GLTRANSLATE.Enabled = AppVar.ADMINISTRATOR
        ' AppVar.ADMINISTRATOR is assigned directly to Enabled, so for a non-administrator both
        ' items are shown but disabled, not hidden.
        tsm_GLFIRMA.Enabled = AppVar.ADMINISTRATOR

    End Sub


End Class
