' Saves and restores this form's per-user settings and handles its closing. On close,
' `KABEU111_FormClosed` briefly flashes the F7 button and then calls `L_SETZE_VG`. That method
' loads the KAVOR row for this program and user, rebuilds its DRVOR string from the current
' window, menu, splitter, checkbox and numeric-field state, and writes the row back through an
' ODBC data adapter. The save must happen before the handler closes `cnnPGMKAIBS`, because
' `L_SETZE_VG` runs its query and update on that shared connection. A form that is not modal is
' disposed and then reported to the main menu through `PGMEnde`.
Imports iBS
Imports iBS.Const
Imports GL

Partial Friend Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Subs"

    ''' <summary>
    ''' Writes the form's current state into the DRVOR column of the KAVOR row whose PROGRAMM is
    ''' this form's `Name` and whose BENUTZER is the current user. All values are gathered into one
    ''' string, `VORGABE`, through `PutItemID` with fixed keys, and that string is stored back in
    ''' DRVOR. Any exception, whether from the database or from reading the controls, ends in a
    ''' single "Fehler beim Schreiben der Vorgaben" dialog, and nothing is written.
    ''' </summary>
    Private Sub L_SETZE_VG()
        ' The command is created before the `Try` so that the `Finally` block can reach it and
        ' dispose it on both the success and the failure path.
        Dim KAVORCOMMAND As New Odbc.OdbcCommand
        KAVORCOMMAND.Parameters.Clear()
        Try
            KAVORCOMMAND.Connection = cnnPGMKAIBS
            ' ODBC binds `?` placeholders by position, not by name. The two parameters added below
            ' must therefore stay in the order PROGRAMM, then BENUTZER.
            KAVORCOMMAND.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            KAVORCOMMAND.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            KAVORCOMMAND.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            KAVORCOMMAND.CommandType = CommandType.Text
            daKAVOR.SelectCommand = KAVORCOMMAND
            ' Clearing first makes the table hold only the rows from this query, so `Rows(0)`
            ' below is this program's and user's row and not one left over from an earlier fill.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives INSERT, UPDATE and DELETE from the SELECT that was just
            ' run. It needs the KAVOR result to carry a primary key or unique column to build
            ' UPDATE and DELETE. If it has none, an exception is raised here and handled by the
            ' Catch block.
            Dim builderKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)

            ' Passing `True` names the generated parameters after the columns. The generated
            ' UPDATE also compares the original column values, so a row changed by someone else
            ' since the `Fill` makes `Update` raise a concurrency exception, which the Catch block
            ' reports.
            daKAVOR.InsertCommand = builderKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = builderKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = builderKAVOR.GetDeleteCommand(True)

            Dim VORGABE As String = ""
            ' Starts from the stored DRVOR text, so any keys not set below keep their previous
            ' values. If no row matched, `Rows(0)` throws. If DRVOR is DBNull, `CStr` throws. In
            ' both cases the error dialog appears and nothing is saved.
            VORGABE = CStr(dtKAVOR.Rows(0)("DRVOR"))
            With dtKAVOR.Rows(0)
                ' The maximized state is stored as "T" or "F". It is needed alongside the position
                ' and size, because those reflect the maximized bounds while the window is
                ' maximized.
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(VORGABE, "MERKER_MAX", "T")
                Else
                    PutItemID(VORGABE, "MERKER_MAX", "F")
                End If
                ' Location and size are stored in pixels exactly as they are at closing time.
                PutItemID(VORGABE, "X_POS", Me.Location.X)
                PutItemID(VORGABE, "Y_POS", Me.Location.Y)
                PutItemID(VORGABE, "ME_X", Me.Width)
                PutItemID(VORGABE, "ME_Y", Me.Height)

                ' The check states of the two menu items are stored in the same "T"/"F" form as
                ' the maximized flag.
                If tsm_SCHRIST.Checked Then PutItemID(VORGABE, "tsm_SCHRIST", "T") Else PutItemID(VORGABE, "tsm_SCHRIST", "F")
                If tsm_TT.Checked Then PutItemID(VORGABE, "tsm_TT", "T") Else PutItemID(VORGABE, "tsm_TT", "F")

                Dim ZAHLI As Integer = 0
                ' The splitter distance is copied into a local Integer first and stored as a pixel
                ' count.
                ZAHLI = SPLITTER_VER.SplitterDistance
                PutItemID(VORGABE, "SPLITTER_VER", ZAHLI)

                ' Each of the 18 positions (STELLE_01 to STELLE_18) has its own set of checkboxes,
                ' and exactly one code is stored per position. The first checked box in the order
                ' 5, 4, 3, 2, 1, P, I, N decides the code, and no checked box stores an empty
                ' value. For example, with CB_013 and CB_01P both checked, the chain stops at
                ' CB_013 and stores "3". Any control in the group that is not a CheckBox makes
                ' `DirectCast` throw, which leads to the error dialog.
                If DirectCast(CB_015, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_01", "5")
                ElseIf DirectCast(CB_014, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_01", "4")
                ElseIf DirectCast(CB_013, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_01", "3")
                ElseIf DirectCast(CB_012, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_01", "2")
                ElseIf DirectCast(CB_011, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_01", "1")
                ElseIf DirectCast(CB_01P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_01", "P")
                ElseIf DirectCast(CB_01I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_01", "I")
                ElseIf DirectCast(CB_01N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_01", "N")
                Else
                    PutItemID(VORGABE, "STELLE_01", "")
                End If

                ' Position 2 repeats the priority chain of position 1 with the CB_02x controls.
                ' Each later block follows the same pattern, changing only the two-digit position
                ' in the control names and the key.
                If DirectCast(CB_025, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_02", "5")
                ElseIf DirectCast(CB_024, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_02", "4")
                ElseIf DirectCast(CB_023, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_02", "3")
                ElseIf DirectCast(CB_022, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_02", "2")
                ElseIf DirectCast(CB_021, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_02", "1")
                ElseIf DirectCast(CB_02P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_02", "P")
                ElseIf DirectCast(CB_02I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_02", "I")
                ElseIf DirectCast(CB_02N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_02", "N")
                Else
                    PutItemID(VORGABE, "STELLE_02", "")
                End If

                If DirectCast(CB_035, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_03", "5")
                ElseIf DirectCast(CB_034, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_03", "4")
                ElseIf DirectCast(CB_033, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_03", "3")
                ElseIf DirectCast(CB_032, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_03", "2")
                ElseIf DirectCast(CB_031, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_03", "1")
                ElseIf DirectCast(CB_03P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_03", "P")
                ElseIf DirectCast(CB_03I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_03", "I")
                ElseIf DirectCast(CB_03N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_03", "N")
                Else
                    PutItemID(VORGABE, "STELLE_03", "")
                End If

                If DirectCast(CB_045, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_04", "5")
                ElseIf DirectCast(CB_044, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_04", "4")
                ElseIf DirectCast(CB_043, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_04", "3")
                ElseIf DirectCast(CB_042, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_04", "2")
                ElseIf DirectCast(CB_041, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_04", "1")
                ElseIf DirectCast(CB_04P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_04", "P")
                ElseIf DirectCast(CB_04I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_04", "I")
                ElseIf DirectCast(CB_04N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_04", "N")
                Else
                    PutItemID(VORGABE, "STELLE_04", "")
                End If

                If DirectCast(CB_055, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_05", "5")
                ElseIf DirectCast(CB_054, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_05", "4")
                ElseIf DirectCast(CB_053, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_05", "3")
                ElseIf DirectCast(CB_052, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_05", "2")
                ElseIf DirectCast(CB_051, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_05", "1")
                ElseIf DirectCast(CB_05P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_05", "P")
                ElseIf DirectCast(CB_05I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_05", "I")
                ElseIf DirectCast(CB_05N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_05", "N")
                Else
                    PutItemID(VORGABE, "STELLE_05", "")
                End If

                If DirectCast(CB_065, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_06", "5")
                ElseIf DirectCast(CB_064, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_06", "4")
                ElseIf DirectCast(CB_063, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_06", "3")
                ElseIf DirectCast(CB_062, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_06", "2")
                ElseIf DirectCast(CB_061, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_06", "1")
                ElseIf DirectCast(CB_06P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_06", "P")
                ElseIf DirectCast(CB_06I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_06", "I")
                ElseIf DirectCast(CB_06N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_06", "N")
                Else
                    PutItemID(VORGABE, "STELLE_06", "")
                End If

                If DirectCast(CB_075, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_07", "5")
                ElseIf DirectCast(CB_074, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_07", "4")
                ElseIf DirectCast(CB_073, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_07", "3")
                ElseIf DirectCast(CB_072, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_07", "2")
                ElseIf DirectCast(CB_071, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_07", "1")
                ElseIf DirectCast(CB_07P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_07", "P")
                ElseIf DirectCast(CB_07I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_07", "I")
                ElseIf DirectCast(CB_07N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_07", "N")
                Else
                    PutItemID(VORGABE, "STELLE_07", "")
                End If

                If DirectCast(CB_085, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_08", "5")
                ElseIf DirectCast(CB_084, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_08", "4")
                ElseIf DirectCast(CB_083, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_08", "3")
                ElseIf DirectCast(CB_082, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_08", "2")
                ElseIf DirectCast(CB_081, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_08", "1")
                ElseIf DirectCast(CB_08P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_08", "P")
                ElseIf DirectCast(CB_08I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_08", "I")
                ElseIf DirectCast(CB_08N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_08", "N")
                Else
                    PutItemID(VORGABE, "STELLE_08", "")
                End If

                ' From position 9 onward the pattern is unchanged. Only the controls matching a
                ' block's STELLE_nn key count for that position, so a checkbox checked in one
                ' position's group never affects another position.
                If DirectCast(CB_095, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_09", "5")
                ElseIf DirectCast(CB_094, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_09", "4")
                ElseIf DirectCast(CB_093, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_09", "3")
                ElseIf DirectCast(CB_092, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_09", "2")
                ElseIf DirectCast(CB_091, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_09", "1")
                ElseIf DirectCast(CB_09P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_09", "P")
                ElseIf DirectCast(CB_09I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_09", "I")
                ElseIf DirectCast(CB_09N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_09", "N")
                Else
                    PutItemID(VORGABE, "STELLE_09", "")
                End If

                If DirectCast(CB_105, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_10", "5")
                ElseIf DirectCast(CB_104, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_10", "4")
                ElseIf DirectCast(CB_103, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_10", "3")
                ElseIf DirectCast(CB_102, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_10", "2")
                ElseIf DirectCast(CB_101, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_10", "1")
                ElseIf DirectCast(CB_10P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_10", "P")
                ElseIf DirectCast(CB_10I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_10", "I")
                ElseIf DirectCast(CB_10N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_10", "N")
                Else
                    PutItemID(VORGABE, "STELLE_10", "")
                End If

                If DirectCast(CB_115, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_11", "5")
                ElseIf DirectCast(CB_114, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_11", "4")
                ElseIf DirectCast(CB_113, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_11", "3")
                ElseIf DirectCast(CB_112, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_11", "2")
                ElseIf DirectCast(CB_111, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_11", "1")
                ElseIf DirectCast(CB_11P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_11", "P")
                ElseIf DirectCast(CB_11I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_11", "I")
                ElseIf DirectCast(CB_11N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_11", "N")
                Else
                    PutItemID(VORGABE, "STELLE_11", "")
                End If

                If DirectCast(CB_125, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_12", "5")
                ElseIf DirectCast(CB_124, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_12", "4")
                ElseIf DirectCast(CB_123, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_12", "3")
                ElseIf DirectCast(CB_122, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_12", "2")
                ElseIf DirectCast(CB_121, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_12", "1")
                ElseIf DirectCast(CB_12P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_12", "P")
                ElseIf DirectCast(CB_12I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_12", "I")
                ElseIf DirectCast(CB_12N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_12", "N")
                Else
                    PutItemID(VORGABE, "STELLE_12", "")
                End If

                If DirectCast(CB_135, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_13", "5")
                ElseIf DirectCast(CB_134, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_13", "4")
                ElseIf DirectCast(CB_133, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_13", "3")
                ElseIf DirectCast(CB_132, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_13", "2")
                ElseIf DirectCast(CB_131, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_13", "1")
                ElseIf DirectCast(CB_13P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_13", "P")
                ElseIf DirectCast(CB_13I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_13", "I")
                ElseIf DirectCast(CB_13N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_13", "N")
                Else
                    PutItemID(VORGABE, "STELLE_13", "")
                End If

                If DirectCast(CB_145, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_14", "5")
                ElseIf DirectCast(CB_144, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_14", "4")
                ElseIf DirectCast(CB_143, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_14", "3")
                ElseIf DirectCast(CB_142, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_14", "2")
                ElseIf DirectCast(CB_141, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_14", "1")
                ElseIf DirectCast(CB_14P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_14", "P")
                ElseIf DirectCast(CB_14I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_14", "I")
                ElseIf DirectCast(CB_14N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_14", "N")
                Else
                    PutItemID(VORGABE, "STELLE_14", "")
                End If

                If DirectCast(CB_155, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_15", "5")
                ElseIf DirectCast(CB_154, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_15", "4")
                ElseIf DirectCast(CB_153, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_15", "3")
                ElseIf DirectCast(CB_152, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_15", "2")
                ElseIf DirectCast(CB_151, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_15", "1")
                ElseIf DirectCast(CB_15P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_15", "P")
                ElseIf DirectCast(CB_15I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_15", "I")
                ElseIf DirectCast(CB_15N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_15", "N")
                Else
                    PutItemID(VORGABE, "STELLE_15", "")
                End If

                If DirectCast(CB_165, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_16", "5")
                ElseIf DirectCast(CB_164, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_16", "4")
                ElseIf DirectCast(CB_163, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_16", "3")
                ElseIf DirectCast(CB_162, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_16", "2")
                ElseIf DirectCast(CB_161, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_16", "1")
                ElseIf DirectCast(CB_16P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_16", "P")
                ElseIf DirectCast(CB_16I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_16", "I")
                ElseIf DirectCast(CB_16N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_16", "N")
                Else
                    PutItemID(VORGABE, "STELLE_16", "")
                End If

                If DirectCast(CB_175, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_17", "5")
                ElseIf DirectCast(CB_174, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_17", "4")
                ElseIf DirectCast(CB_173, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_17", "3")
                ElseIf DirectCast(CB_172, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_17", "2")
                ElseIf DirectCast(CB_171, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_17", "1")
                ElseIf DirectCast(CB_17P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_17", "P")
                ElseIf DirectCast(CB_17I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_17", "I")
                ElseIf DirectCast(CB_17N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_17", "N")
                Else
                    PutItemID(VORGABE, "STELLE_17", "")
                End If

                ' Position 18 is the last group. Its key, STELLE_18, is the highest position
                ' written, so code that reads these settings back can expect keys STELLE_01
                ' through STELLE_18.
                If DirectCast(CB_185, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_18", "5")
                ElseIf DirectCast(CB_184, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_18", "4")
                ElseIf DirectCast(CB_183, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_18", "3")
                ElseIf DirectCast(CB_182, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_18", "2")
                ElseIf DirectCast(CB_181, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_18", "1")
                ElseIf DirectCast(CB_18P, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_18", "P")
                ElseIf DirectCast(CB_18I, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_18", "I")
                ElseIf DirectCast(CB_18N, CheckBox).Checked Then
                    PutItemID(VORGABE, "STELLE_18", "N")
                Else
                    PutItemID(VORGABE, "STELLE_18", "")
                End If

                ' The values of the numeric input controls are converted to strings with `CStr`
                ' before being stored. EXCELSHEET and the SPALTE_x keys each take the value of one
                ' `NEU_` control.
                PutItemID(VORGABE, "EXCELSHEET", CStr(NEU_EIN.Value))
                PutItemID(VORGABE, "SPALTE_1", CStr(NEU_SP1_0.Value))
                PutItemID(VORGABE, "SPALTE_11", CStr(NEU_SP1_1.Value))
                PutItemID(VORGABE, "SPALTE_12", CStr(NEU_SP1_2.Value))

                ' SPALTE_2 through SPALTE_8 map one-to-one to the NEU_SP2 through NEU_SP8
                ' controls. The numeric suffix of each key matches the suffix of its control.
                PutItemID(VORGABE, "SPALTE_2", CStr(NEU_SP2.Value))
                PutItemID(VORGABE, "SPALTE_3", CStr(NEU_SP3.Value))
                PutItemID(VORGABE, "SPALTE_4", CStr(NEU_SP4.Value))
                PutItemID(VORGABE, "SPALTE_5", CStr(NEU_SP5.Value))
                PutItemID(VORGABE, "SPALTE_6", CStr(NEU_SP6.Value))
                PutItemID(VORGABE, "SPALTE_7", CStr(NEU_SP7.Value))
                PutItemID(VORGABE, "SPALTE_8", CStr(NEU_SP8.Value))

                ' The last four keys pair the PAEX and PABAR controls. The key names do not follow
                ' the control names exactly (PAEXC comes from PAEX1, and PABAR from PABAR1), so a
                ' reader must use these exact keys.
                PutItemID(VORGABE, "PAEXC", CStr(PAEX1.Value))
                PutItemID(VORGABE, "PABAR", CStr(PABAR1.Value))
                PutItemID(VORGABE, "PAEX2", CStr(PAEX2.Value))
                PutItemID(VORGABE, "PABAR2", CStr(PABAR2.Value))
                ' The rebuilt string replaces DRVOR. PROGRAMM and BENUTZER are set to the same
                ' values the SELECT filtered on, so the key columns stay unchanged.
                .Item("DRVOR") = VORGABE
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER
            End With
            ' `Update` sends only rows whose state has changed. The modified first row therefore
            ' becomes one UPDATE statement, executed on `cnnPGMKAIBS`.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' Builds the parameter string for the shared `ASK` dialog. T0 holds the message and B0
            ' the only button. The other text and button keys are set to empty strings, and BI is
            ' set to "F".
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
            ' `DollarStatus` is reset to 0 before `ASK` is shown.
            DollarStatus = 0
            ASK()
            ' `Exit Sub` inside the Catch block still runs the Finally block, so the command is
            ' disposed on the error path as well.
            Exit Sub
        Finally
            ' Disposal runs whether or not the save succeeded.
            If KAVORCOMMAND IsNot Nothing Then KAVORCOMMAND.Dispose()
        End Try
    End Sub

#End Region

#Region "Events"
    ''' <summary>
    ''' Runs once after the form has closed. Unless VerboteneVarianten contains "722", it flashes
    ''' F7, saves the settings, disposes a non-modal form and closes both database connections. It
    ''' then informs the menu when the form is not modal, in both branches.
    ''' </summary>
    Private Sub KABEU111_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' When "722" is found, the empty If branch skips the flash, the save and the closing of
        ' both connections. Only the menu notification further down still runs.
        If VerboteneVarianten.IndexOf("722") >= 0 Then
        Else
            ' The short colour flash needs `Refresh` to force a repaint before the 100 ms `Sleep`.
            ' Without it, the colour change would not be drawn before the colour is restored. The
            ' `Sleep` blocks the UI thread for that time.
            F7.BackColor = F7Farbe
            Me.Refresh()
            Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H
            ' The settings must be saved here, while `cnnPGMKAIBS` is still open, because
            ' `L_SETZE_VG` uses it and the connections are closed two lines later.
            L_SETZE_VG()
            ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
            If Not Me.Modal Then Me.Dispose()
            ' These connections are closed only in this branch. Any code that uses `cnnPGMDBIBS`
            ' or `cnnPGMKAIBS` afterwards must open them again.
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If
        ' This check sits outside the "722" branch, so the menu is informed for every non-modal
        ' form, including one whose settings were not saved.
        If Me.Modal = False Then
            ' Nothing is reported when no menu instance is registered in `AppVar.MENU`.
            If AppVar.MENU IsNot Nothing Then
                Dim iMenu As iBSMENU = CType(AppVar.MENU, iBSMENU)
                ' `PGMEnde` receives the form's `Name`, the same value that L_SETZE_VG stores in
                ' PROGRAMM.
                iMenu.PGMEnde(Me.Name)
            End If
        End If
    End Sub


    Private Sub KABEU111_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABEU111_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

#End Region

End Class
