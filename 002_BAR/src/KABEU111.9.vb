' Loads one user's saved settings for this form and applies them while the form starts. L_HOLE_VG
' first passes firm, program, user, layout name and connection string to EXANZ. It then reads the
' KAVOR row for the form name and the current user through an ODBC adapter, and writes a default
' row when none exists. That row's DRVOR column holds a single key-and-value string, and GetItemID
' pulls values out of it by key to set the window state and bounds, the splitter, two menu
' options, the STELLE check boxes and the import column editors. Any exception ends the method
' early, so every later step, including the display colours at the end, is skipped.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABEU111
    Inherits iBSForm


#Region "Layouts"
    ''' <summary>
    ''' Reads the KAVOR row keyed by Name and AppVar.BENUTZER, creates it with defaults on first
    ''' use, and pushes each stored value onto the form. The steps run in a fixed order: window size
    ''' and position, then the off-screen check that depends on X_POS and Y_POS, then splitter, menu
    ''' options, check boxes, editors and finally colours. For MERKER_MAX, tsm_SCHRIST and tsm_TT,
    ''' only the exact code "T" means on.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' Parameter für EXANZ setzen
        EXANZ.iBSFirma = AppVar.FIRMA
        ' The form name is the PROGRAMM key for both EXANZ and the KAVOR row. Renaming the form
        ' orphans every user's saved settings.
        EXANZ.iBSProgramm = Name
        ' The same AppVar.BENUTZER is bound into the KAVOR query below, so EXANZ and the stored
        ' row refer to one user.
        EXANZ.iBSBenutzer = AppVar.BENUTZER
        ' The layout name is a fixed literal, and no value from the KAVOR row changes it.
        EXANZ.iBSLayoutName = "STANDARD"
        ' EXANZ gets the connection string from AppVar, while the KAVOR query below goes through
        ' the cnnPGMKAIBS connection object instead.
        EXANZ.iBSConnectionString = AppVar.cnnStrgDBIBS

        ' Layout verwalten aus (WebService = False, aus Datenbank = True)
        EXANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


        ' Gespeichert TSM-Layout laden
        Dim cmdDB_2 As New OdbcCommand
        cmdDB_2.Parameters.Clear()

        ' One Try spans the database work and every control update, so the point where it stops
        ' decides how much of the form shows stored values.
        Try
            ' Fill opens cnnPGMKAIBS itself when it is closed and closes it again afterwards, so
            ' the connection need not be open before this method runs.
            cmdDB_2.Connection = cnnPGMKAIBS
            ' SELECT * returns every column, including DRVOR, PROGRAMM and BENUTZER, and the
            ' command builder below forms its INSERT, UPDATE and DELETE statements from these
            ' columns.
            cmdDB_2.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' ODBC binds "?" markers by position, not by name, so these Add calls must stay in the
            ' same order as PROGRAMM and BENUTZER in the statement.
            cmdDB_2.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            cmdDB_2.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB_2.CommandType = CommandType.Text
            ' The adapter's select command is replaced on every call, so the statements built
            ' below always match this program and user query.
            daKAVOR.SelectCommand = cmdDB_2
            ' The table is emptied before filling, so rows from an earlier call do not mix with
            ' this user's row.
            dtKAVOR.Clear()
            ' This first Fill's row count is not kept. The test for a stored row relies on the
            ' second Fill further down.
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives its statements from daKAVOR.SelectCommand, so the select must be
            ' assigned first. GetUpdateCommand and GetDeleteCommand throw when the selected
            ' columns carry no key. That lands in the outer Catch, and the window keeps its
            ' designer values.
            Dim cb_2 As New OdbcCommandBuilder(daKAVOR)
            ' Passing True makes the generated parameters take their names from the columns
            ' instead of generic placeholder names.
            daKAVOR.InsertCommand = cb_2.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb_2.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb_2.GetDeleteCommand(True)

            Dim dr_2 As DataRow
            ' DrStrukt starts empty. In the new-row branch it therefore holds only the keys added
            ' there, and in the other branch the stored DRVOR text replaces it.
            Dim DrStrukt As String = ""
            ' Fill runs a second time on the same query, and its return value (the rows fetched by
            ' this call) decides whether a default row is written. Zero means no stored row for
            ' this program and user.
            If daKAVOR.Fill(dtKAVOR) = 0 Then                           ' keine Einträge vorhanden
                ' NewRow gives a row with the table's columns but does not add it to the table.
                ' Rows.Add does that further down, after DRVOR, PROGRAMM and BENUTZER are filled
                ' in.
                dr_2 = dtKAVOR.NewRow
                ' Each PutItemID call adds one key and its value to DrStrukt, and the keys written
                ' here are the ones the rest of the method reads back with GetItemID. tsm_TT
                ' starts as "T", so a new user gets that option checked.
                PutItemID(DrStrukt, "tsm_TT", "T")
                ' The STELLE keys are stored empty. An empty value matches none of the codes
                ' tested below, so no check box is set for a new user.
                PutItemID(DrStrukt, "STELLE_01", "")
                PutItemID(DrStrukt, "STELLE_02", "")
                PutItemID(DrStrukt, "STELLE_03", "")
                PutItemID(DrStrukt, "STELLE_04", "")
                PutItemID(DrStrukt, "STELLE_05", "")
                PutItemID(DrStrukt, "STELLE_06", "")
                PutItemID(DrStrukt, "STELLE_07", "")
                PutItemID(DrStrukt, "STELLE_08", "")
                PutItemID(DrStrukt, "STELLE_09", "")
                PutItemID(DrStrukt, "STELLE_10", "")
                PutItemID(DrStrukt, "STELLE_11", "")
                PutItemID(DrStrukt, "STELLE_12", "")
                PutItemID(DrStrukt, "STELLE_13", "")
                PutItemID(DrStrukt, "STELLE_14", "")
                PutItemID(DrStrukt, "STELLE_15", "")
                ' With these defaults the splitter sits at 680, the window is placed at 177,129
                ' with a size of 1100 by 880, and MERKER_MAX "F" takes the non-maximized branch
                ' below.
                PutItemID(DrStrukt, "SPLITTER_VER", "680")
                PutItemID(DrStrukt, "X_POS", "177")
                PutItemID(DrStrukt, "Y_POS", "129")
                PutItemID(DrStrukt, "ME_X", "1100")
                PutItemID(DrStrukt, "ME_Y", "880")
                PutItemID(DrStrukt, "MERKER_MAX", "F")
                ' The whole key string goes into the single DRVOR column.
                dr_2.Item("DRVOR") = DrStrukt
                ' PROGRAMM and BENUTZER receive the same values as the query parameters, so the
                ' next call's SELECT finds this row.
                dr_2.Item("PROGRAMM") = Name
                ' BENUTZER is read from AppVar at call time, so each user of the same form gets a
                ' separate row.
                dr_2.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(dr_2)
                ' The default row is written at once, so the next start finds a row and skips this
                ' branch. It has no tsm_SCHRIST key, so a new user starts with that option
                ' unchecked.
                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first stored row is read, so any further rows for the same PROGRAMM and
                ' BENUTZER have no effect here.
                DrStrukt = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' MERKER_MAX lesen
            If iBSStr(GetItemID(DrStrukt, "MERKER_MAX")) = "T" Then
                ' When the window is maximized, ME_X, ME_Y, X_POS and Y_POS are not read and
                ' SetDesktopBounds is not called. X_POS and Y_POS therefore keep the values they
                ' held before, and the off-screen check below uses those values.
                WindowState = FormWindowState.Maximized
            Else
                ' These fallbacks differ from the defaults written for new users, which are 1100
                ' by 880.
                Dim X As Integer = 1100
                Dim Y As Integer = 1000
                ' A single Catch covers both reads. If ME_Y fails after ME_X succeeded, both
                ' values fall back: a valid ME_X of 900 is dropped, and the window gets 1100 by
                ' 1000.
                Try
                    X = iBSInt(GL.UFModule.GetItemID(DrStrukt, "ME_X"))
                    Y = iBSInt(GL.UFModule.GetItemID(DrStrukt, "ME_Y"))
                    ' Sizes under 200 count as unusable. For example, a stored ME_X of "150" gives
                    ' a width of 1100, and a stored ME_Y of "50" gives a height of 1000.
                    If X < 200 Then X = 1100
                    If Y < 200 Then Y = 1000
                Catch ex As Exception
                    X = 1100
                    Y = 1000
                End Try

                ' Fensterposition und Größe lesen
                X_POS = iBSInt(GL.UFModule.GetItemID(DrStrukt, "X_POS"))
                ' With the default row, the window is placed at 177,129 in desktop coordinates
                ' with a width of 1100 and a height of 880.
                Y_POS = iBSInt(GL.UFModule.GetItemID(DrStrukt, "Y_POS"))
                ' X and Y are width and height here, not a position. X_POS and Y_POS are taken as
                ' stored, without a lower bound.
                SetDesktopBounds(X_POS, Y_POS, X, Y)
            End If

            Dim allScreens As Screen() = Screen.AllScreens
            Dim screenName As Boolean = True
            Dim strSceeenName As String = ""

            ' The stored position is checked against the Bounds of each screen, origin included.
            ' A position past the right or bottom edge of every screen counts as off-screen.
            screenName = False
            ' The loop stops at the first screen the position passes. Take one screen at 0,0 sized
            ' 1920 by 1080 and a Y_POS within its height: an X_POS of 2500 fails, but with a
            ' second screen to its right reaching 3840, the same 2500 passes.
            For Each scr As Screen In allScreens
                strSceeenName &= scr.DeviceName
                ' Left and top edges are not tested. A position left of or above a screen still
                ' passes, as long as it is not past that screen's right and bottom edges.
                If X_POS <= scr.Bounds.Right AndAlso Y_POS <= scr.Bounds.Bottom Then
                    screenName = True
                    Exit For
                End If
            Next

            ' StartMerker is False only while tsm_NORM's click runs, so code reading it during
            ' that click sees False. It is True again afterwards.
            If screenName = False Then
                StartMerker = False
                ' The off-screen case is handled by tsm_NORM's click handler, not by code in this
                ' method.
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            'SPLITTER_VER
            Dim SPL_VER As Integer = 0
            ' If setting SplitterDistance throws, for example because the value does not fit the
            ' container, 680 is used.
            Try
                SPL_VER = iBSInt(GL.UFModule.GetItemID(DrStrukt, "SPLITTER_VER"))
                ' A stored splitter value of 0, or one that converts to 0, is treated as missing
                ' and replaced by 680.
                If SPL_VER = 0 Then SPL_VER = 680
                SPLITTER_VER.SplitterDistance = SPL_VER
            Catch ex As Exception
                ' If 680 does not fit either, that exception is not caught here and ends the
                ' method through the outer Catch.
                SPLITTER_VER.SplitterDistance = 680
            End Try
            ' The border style is set no matter how the splitter value was obtained.
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle


            ' Only "T" checks this option and also runs L_SCHRIST. An empty value or any other
            ' code leaves it unchecked.
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GL.UFModule.GetItemID(DrStrukt, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' Checked is set to True before L_SCHRIST runs. This method calls L_SCHRIST
                    ' only when the stored value is exactly "T".
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            ' Unlike tsm_SCHRIST, an empty value here means checked, so the option defaults to on.
            ' Only a non-empty code other than "T" turns it off.
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GL.UFModule.GetItemID(DrStrukt, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If


            ' Each STELLE key maps one code to one box of its position. The codes "5" to "1" pick
            ' CB_015 to CB_011, and "P", "I" and "N" pick CB_01P, CB_01I and CB_01N. The ElseIf
            ' chain stops at the first match, and only Checked = True is ever set, so a missing or
            ' unknown code leaves every box of that position as it was. For example, STELLE_01 =
            ' "P" checks CB_01P and touches no other STELLE_01 box.
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_01")) = "5" Then
                CB_015.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_01")) = "4" Then
                CB_014.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_01")) = "3" Then
                CB_013.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_01")) = "2" Then
                CB_012.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_01")) = "1" Then
                CB_011.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_01")) = "P" Then
                CB_01P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_01")) = "I" Then
                CB_01I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_01")) = "N" Then
                CB_01N.Checked = True
            End If
            ' Position 2 reads STELLE_02 into the CB_02 boxes with the same code table. Each later
            ' block changes only the key and the two digits.
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_02")) = "5" Then
                CB_025.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_02")) = "4" Then
                CB_024.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_02")) = "3" Then
                CB_023.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_02")) = "2" Then
                CB_022.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_02")) = "1" Then
                CB_021.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_02")) = "P" Then
                CB_02P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_02")) = "I" Then
                CB_02I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_02")) = "N" Then
                CB_02N.Checked = True
            End If
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_03")) = "5" Then
                CB_035.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_03")) = "4" Then
                CB_034.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_03")) = "3" Then
                CB_033.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_03")) = "2" Then
                CB_032.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_03")) = "1" Then
                CB_031.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_03")) = "P" Then
                CB_03P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_03")) = "I" Then
                CB_03I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_03")) = "N" Then
                CB_03N.Checked = True
            End If
            ' Each comparison calls GetItemID again on the whole DRVOR text. A code near the end
            ' of a chain, such as "N", costs eight lookups for that position.
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_04")) = "5" Then
                CB_045.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_04")) = "4" Then
                CB_044.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_04")) = "3" Then
                CB_043.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_04")) = "2" Then
                CB_042.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_04")) = "1" Then
                CB_041.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_04")) = "P" Then
                CB_04P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_04")) = "I" Then
                CB_04I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_04")) = "N" Then
                CB_04N.Checked = True
            End If
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_05")) = "5" Then
                CB_055.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_05")) = "4" Then
                CB_054.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_05")) = "3" Then
                CB_053.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_05")) = "2" Then
                CB_052.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_05")) = "1" Then
                CB_051.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_05")) = "P" Then
                CB_05P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_05")) = "I" Then
                CB_05I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_05")) = "N" Then
                CB_05N.Checked = True
            End If
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_06")) = "5" Then
                CB_065.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_06")) = "4" Then
                CB_064.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_06")) = "3" Then
                CB_063.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_06")) = "2" Then
                CB_062.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_06")) = "1" Then
                CB_061.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_06")) = "P" Then
                CB_06P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_06")) = "I" Then
                CB_06I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_06")) = "N" Then
                CB_06N.Checked = True
            End If
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_07")) = "5" Then
                CB_075.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_07")) = "4" Then
                CB_074.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_07")) = "3" Then
                CB_073.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_07")) = "2" Then
                CB_072.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_07")) = "1" Then
                CB_071.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_07")) = "P" Then
                CB_07P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_07")) = "I" Then
                CB_07I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_07")) = "N" Then
                CB_07N.Checked = True
            End If
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_08")) = "5" Then
                CB_085.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_08")) = "4" Then
                CB_084.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_08")) = "3" Then
                CB_083.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_08")) = "2" Then
                CB_082.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_08")) = "1" Then
                CB_081.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_08")) = "P" Then
                CB_08P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_08")) = "I" Then
                CB_08I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_08")) = "N" Then
                CB_08N.Checked = True
            End If
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_09")) = "5" Then
                CB_095.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_09")) = "4" Then
                CB_094.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_09")) = "3" Then
                CB_093.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_09")) = "2" Then
                CB_092.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_09")) = "1" Then
                CB_091.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_09")) = "P" Then
                CB_09P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_09")) = "I" Then
                CB_09I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_09")) = "N" Then
                CB_09N.Checked = True
            End If
            ' Two-digit positions follow the same naming: STELLE_10 = "4" checks CB_104, whose
            ' name joins position 10 and code 4.
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_10")) = "5" Then
                CB_105.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_10")) = "4" Then
                CB_104.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_10")) = "3" Then
                CB_103.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_10")) = "2" Then
                CB_102.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_10")) = "1" Then
                CB_101.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_10")) = "P" Then
                CB_10P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_10")) = "I" Then
                CB_10I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_10")) = "N" Then
                CB_10N.Checked = True
            End If
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_11")) = "5" Then
                CB_115.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_11")) = "4" Then
                CB_114.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_11")) = "3" Then
                CB_113.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_11")) = "2" Then
                CB_112.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_11")) = "1" Then
                CB_111.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_11")) = "P" Then
                CB_11P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_11")) = "I" Then
                CB_11I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_11")) = "N" Then
                CB_11N.Checked = True
            End If
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_12")) = "5" Then
                CB_125.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_12")) = "4" Then
                CB_124.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_12")) = "3" Then
                CB_123.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_12")) = "2" Then
                CB_122.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_12")) = "1" Then
                CB_121.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_12")) = "P" Then
                CB_12P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_12")) = "I" Then
                CB_12I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_12")) = "N" Then
                CB_12N.Checked = True
            End If
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_13")) = "5" Then
                CB_135.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_13")) = "4" Then
                CB_134.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_13")) = "3" Then
                CB_133.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_13")) = "2" Then
                CB_132.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_13")) = "1" Then
                CB_131.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_13")) = "P" Then
                CB_13P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_13")) = "I" Then
                CB_13I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_13")) = "N" Then
                CB_13N.Checked = True
            End If
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_14")) = "5" Then
                CB_145.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_14")) = "4" Then
                CB_144.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_14")) = "3" Then
                CB_143.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_14")) = "2" Then
                CB_142.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_14")) = "1" Then
                CB_141.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_14")) = "P" Then
                CB_14P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_14")) = "I" Then
                CB_14I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_14")) = "N" Then
                CB_14N.Checked = True
            End If
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_15")) = "5" Then
                CB_155.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_15")) = "4" Then
                CB_154.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_15")) = "3" Then
                CB_153.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_15")) = "2" Then
                CB_152.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_15")) = "1" Then
                CB_151.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_15")) = "P" Then
                CB_15P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_15")) = "I" Then
                CB_15I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_15")) = "N" Then
                CB_15N.Checked = True
            End If
            ' The default row lists only STELLE_01 to STELLE_15, yet positions 16 to 20 are read
            ' the same way. Adding a position needs a key here and a matching box set.
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_16")) = "5" Then
                CB_165.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_16")) = "4" Then
                CB_164.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_16")) = "3" Then
                CB_163.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_16")) = "2" Then
                CB_162.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_16")) = "1" Then
                CB_161.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_16")) = "P" Then
                CB_16P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_16")) = "I" Then
                CB_16I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_16")) = "N" Then
                CB_16N.Checked = True
            End If
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_17")) = "5" Then
                CB_175.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_17")) = "4" Then
                CB_174.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_17")) = "3" Then
                CB_173.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_17")) = "2" Then
                CB_172.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_17")) = "1" Then
                CB_171.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_17")) = "P" Then
                CB_17P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_17")) = "I" Then
                CB_17I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_17")) = "N" Then
                CB_17N.Checked = True
            End If
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_18")) = "5" Then
                CB_185.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_18")) = "4" Then
                CB_184.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_18")) = "3" Then
                CB_183.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_18")) = "2" Then
                CB_182.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_18")) = "1" Then
                CB_181.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_18")) = "P" Then
                CB_18P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_18")) = "I" Then
                CB_18I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_18")) = "N" Then
                CB_18N.Checked = True
            End If
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_19")) = "5" Then
                CB_195.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_19")) = "4" Then
                CB_194.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_19")) = "3" Then
                CB_193.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_19")) = "2" Then
                CB_192.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_19")) = "1" Then
                CB_191.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_19")) = "P" Then
                CB_19P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_19")) = "I" Then
                CB_19I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_19")) = "N" Then
                CB_19N.Checked = True
            End If
            ' STELLE_20 is the last key this method reads, so a stored STELLE_21 would have no
            ' effect.
            If iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_20")) = "5" Then
                CB_205.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_20")) = "4" Then
                CB_204.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_20")) = "3" Then
                CB_203.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_20")) = "2" Then
                CB_202.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_20")) = "1" Then
                CB_201.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_20")) = "P" Then
                CB_20P.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_20")) = "I" Then
                CB_20I.Checked = True
            ElseIf iBSStr(GL.UFModule.GetItemID(DrStrukt, "STELLE_20")) = "N" Then
                CB_20N.Checked = True
            End If

            ' The spreadsheet name and column mappings are copied as text into the editors.
            ' Nothing here checks or converts them.
            NEU_EIN.Value = iBSStr(GL.UFModule.GetItemID(DrStrukt, "EXCELSHEET"))
            NEU_SP1_0.Value = iBSStr(GL.UFModule.GetItemID(DrStrukt, "SPALTE_1"))
            ' Key names do not match the editor names one to one. NEU_SP1_1 and NEU_SP1_2 read
            ' SPALTE_11 and SPALTE_12, while NEU_SP1_0 reads SPALTE_1, so code that saves these
            ' values has to write the same keys for them to return here.
            NEU_SP1_1.Value = iBSStr(GL.UFModule.GetItemID(DrStrukt, "SPALTE_11"))
            NEU_SP1_2.Value = iBSStr(GL.UFModule.GetItemID(DrStrukt, "SPALTE_12"))
            NEU_SP2.Value = iBSStr(GL.UFModule.GetItemID(DrStrukt, "SPALTE_2"))
            NEU_SP3.Value = iBSStr(GL.UFModule.GetItemID(DrStrukt, "SPALTE_3"))
            NEU_SP4.Value = iBSStr(GL.UFModule.GetItemID(DrStrukt, "SPALTE_4"))
            NEU_SP5.Value = iBSStr(GL.UFModule.GetItemID(DrStrukt, "SPALTE_5"))
            NEU_SP6.Value = iBSStr(GL.UFModule.GetItemID(DrStrukt, "SPALTE_6"))
            NEU_SP7.Value = iBSStr(GL.UFModule.GetItemID(DrStrukt, "SPALTE_7"))
            NEU_SP8.Value = iBSStr(GL.UFModule.GetItemID(DrStrukt, "SPALTE_8"))
            ' PAEX1 reads the key PAEXC and PABAR1 reads PABAR, while PAEX2 and PABAR2 read keys
            ' of their own names. Renaming a key on either the saving or the reading side breaks
            ' the round trip.
            PAEX1.Value = iBSStr(GL.UFModule.GetItemID(DrStrukt, "PAEXC"))
            PABAR1.Value = iBSStr(GL.UFModule.GetItemID(DrStrukt, "PABAR"))
            PAEX2.Value = iBSStr(GL.UFModule.GetItemID(DrStrukt, "PAEX2"))
            PABAR2.Value = iBSStr(GL.UFModule.GetItemID(DrStrukt, "PABAR2"))

        Catch ex As Exception
            ' No message is shown and the exception is dropped. Settings applied before the
            ' failing step stay on the form, and later ones keep their designer values. For
            ' example, if the splitter fallback fails, the window bounds are already set, but the
            ' menu options, check boxes and editors are untouched and the colours below are
            ' skipped.
            Exit Sub
        Finally
            ' The command is disposed on every path out of the Try, including the Exit Sub
            ' statement.
            If Not cmdDB_2 Is Nothing Then cmdDB_2.Dispose()
        End Try

        ' These colours are set only when the whole Try block finished without an Exit Sub.
        EIN_VON.Appearance.ForeColor = FARBE_ANZ_V
        EIN_VON.Appearance.BackColor = FARBE_ANZ_H

        EIN_BIS.Appearance.ForeColor = FARBE_ANZ_V
        EIN_BIS.Appearance.BackColor = FARBE_ANZ_H

        MUSTER.Appearance.ForeColor = FARBE_ANZ_V
        MUSTER.Appearance.BackColor = FARBE_ANZ_H

        ' F7 and F8 take their own colour fields, while EIN_VON, EIN_BIS and MUSTER share
        ' FARBE_ANZ_V for text and FARBE_ANZ_H for background.
        F7.ForeColor = F7_FARBE_V             ' F7
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V             ' F8
        F8.BackColor = F8_FARBE_H
        ' The F8 caption is fixed here on every load, whatever the designer text was.
        F8.Text = "F8: Import"

    End Sub


#End Region

End Class
