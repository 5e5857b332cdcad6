' Loads and saves this form's per-user preferences, which are kept as one keyed string in the
' DRVOR column of the KAVOR row for this program and user. L_HOLE_VG reads that string and applies
' it to the four grids, the window bounds, the menu toggles, the output choice and the splitter,
' and then looks up the user's catalogs in KASKAT. L_SETZE_VG reads the same row again, writes the
' current control state back under the same keys and saves it. The two methods share daKAVOR,
' dtKAVOR and form fields such as X_POS, PanReLi and geanz_zh. L_SETZE_VG expects the KAVOR row to
' exist, and L_HOLE_VG inserts that row the first time it runs.
Imports GL

Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Works in three stages, each with its own Try: the KAVOR preferences, the optional LKA
    ''' catalog, and then the required KATALOG catalog. A failure in the first two stages is
    ''' reported or ignored, and loading continues. A failure or a missing row in the last stage
    ''' exits before the key colors at the end are set.
    ''' </summary>
    Private Sub L_HOLE_VG()
        ' All four grids get the same company, user, connection and STANDARD layout, keyed to this
        ' form's name.
        GEANZ.iBSFirma = AppVar.FIRMA
        GEANZ.iBSProgramm = Me.Name
        GEANZ.iBSBenutzer = AppVar.BENUTZER
        GEANZ.iBSLayoutName = "STANDARD"
        GEANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        GEANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        LOANZ.iBSFirma = AppVar.FIRMA
        LOANZ.iBSProgramm = Me.Name
        LOANZ.iBSBenutzer = AppVar.BENUTZER
        LOANZ.iBSLayoutName = "STANDARD"
        LOANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        LOANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        MAANZ.iBSFirma = AppVar.FIRMA
        MAANZ.iBSProgramm = Me.Name
        MAANZ.iBSBenutzer = AppVar.BENUTZER
        MAANZ.iBSLayoutName = "STANDARD"
        MAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        MAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Me.Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()

        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB.CommandType = CommandType.Text
            ' The command builder below derives its statements from this SelectCommand, so the
            ' assignment has to come first.
            daKAVOR.SelectCommand = cmdDB
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cb As New System.Data.Odbc.OdbcCommandBuilder(daKAVOR)
            ' True makes the generated parameters take their names from the columns.
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim drVor As String = ""
            ' Fill runs the same query again, and its return value counts the rows it delivered. A
            ' result of 0 therefore means no preferences have been saved yet for this program and
            ' user.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim myRow As DataRow
                myRow = dtKAVOR.NewRow()
                ' First-run defaults. Keys not written here, such as LNR, AUSGABE or PanReLi, get
                ' the per-key defaults applied further down.
                PutItemID(drVor, "tsm_TT", "T")
                PutItemID(drVor, "GRAD", "8")
                PutItemID(drVor, "GEANZ_ZH", "25")
                PutItemID(drVor, "PDF_QUER", "F")
                PutItemID(drVor, "SCHWARZ_WEISS", "F")
                PutItemID(drVor, "EXART_EXCEL", "T")
                PutItemID(drVor, "EXART_PDF", "F")
                PutItemID(drVor, "SPLITTER_VER", "380")
                PutItemID(drVor, "X_POS", "0")
                PutItemID(drVor, "Y_POS", "0")
                PutItemID(drVor, "ME_X", "1200")
                PutItemID(drVor, "ME_Y", "800")
                PutItemID(drVor, "MERKER_MAX", "F")
                myRow("DRVOR") = drVor
                myRow("PROGRAMM") = Me.Name
                myRow("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(myRow)
                ' Inserts the row through the generated InsertCommand, so L_SETZE_VG later finds a
                ' row to update.
                daKAVOR.Update(dtKAVOR)
            Else
                drVor = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' A maximized window skips the stored size and position completely.
            If iBSStr(GetItemID(drVor, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim me_x As Integer = 1200
                Dim me_y As Integer = 800
                Try
                    me_x = iBSInt(GetItemID(drVor, "ME_X"))
                    me_y = iBSInt(GetItemID(drVor, "ME_Y"))
                    ' A width or height under 200 is treated as unusable. For example, a stored
                    ' ME_X of 150 becomes 1200, while 200 is kept.
                    If me_x < 200 Then me_x = 1200
                    If me_y < 200 Then me_y = 800
                Catch ex As Exception
                    me_x = 1200
                    me_y = 800
                End Try

                ' X_POS and Y_POS are form fields, and the screen check below reads them. They are
                ' set only on this non-maximized path.
                X_POS = iBSInt(GetItemID(drVor, "X_POS"))
                Y_POS = iBSInt(GetItemID(drVor, "Y_POS"))

                ' An X of 0 means the window is centered, whatever Y is, and the stored size is
                ' not applied in that case.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, me_x, me_y)
                End If
            End If

            Dim Displ() As System.Windows.Forms.Screen = System.Windows.Forms.Screen.AllScreens
            Dim ok As Boolean = False
            Dim info As String = ""
            Dim Breite, Hoehe As Integer

            ' A position counts as on-screen unless it lies past the right or bottom edge of every
            ' screen, screen offsets included. A window saved at -8,-8 (maximized) stays.
            For Each Screen As System.Windows.Forms.Screen In Displ
                info &= Screen.DeviceName
                Breite = Screen.Bounds.Width
                Hoehe = Screen.Bounds.Height
                ' Example with one 1920x1080 screen at the origin: X 2500 is greater than Right
                ' (1920), so ok stays False unless another screen extends that far.
                If X_POS <= Screen.Bounds.Right AndAlso Y_POS <= Screen.Bounds.Bottom Then
                    ok = True
                    Exit For
                End If
            Next

            ' The tsm_NORM click handler runs with StartMerker set to False, and StartMerker is
            ' set back to True afterwards.
            If ok = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' L_SETZE_VG stores H_NUMMER.Value under LNR, so the last number is restored here.
            H_NUMMER.Value = iBSStr(GetItemID(drVor, "LNR")).Trim

            geanz_zh = iBSInt(GetItemID(drVor, "GEANZ_ZH"))
            ' A stored row height of 0 falls back to 25.
            If geanz_zh = 0 Then geanz_zh = 25

            ' For each toggle below, an empty value gives that toggle's default, T checks it, and
            ' any other value unchecks it. The defaults are SCHRIST off, TON off, TT on, QUER off,
            ' SW off, EXART_EXCEL on and EXART_PDF off.
            If iBSStr(GetItemID(drVor, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(drVor, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' L_SCHRIST runs only when SCHRIST is restored as checked.
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(drVor, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            Else
                If iBSStr(GetItemID(drVor, "tsm_TON")) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If
            End If

            If iBSStr(GetItemID(drVor, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(drVor, "tsm_TT")) = "T" Then tsm_TT.Checked = True Else tsm_TT.Checked = False
            End If


            If iBSStr(GetItemID(drVor, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(drVor, "PDF_QUER")) = "T" Then tsm_QUER.Checked = True Else tsm_QUER.Checked = False
            End If

            ' Only 9 to 12 are recognized. Any other value, such as 8, an empty value or 13,
            ' checks tsm_08. Only the matching item is checked here, and the others are left as
            ' they are.
            If iBSStr(GetItemID(drVor, "GRAD")) = "9" Then
                tsm_09.Checked = True
            Else
                If iBSStr(GetItemID(drVor, "GRAD")) = "10" Then
                    tsm_10.Checked = True
                Else
                    If iBSStr(GetItemID(drVor, "GRAD")) = "11" Then
                        tsm_11.Checked = True
                    Else
                        If iBSStr(GetItemID(drVor, "GRAD")) = "12" Then
                            tsm_12.Checked = True
                        Else
                            tsm_08.Checked = True
                        End If
                    End If
                End If
            End If

            If iBSStr(GetItemID(drVor, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(drVor, "SCHWARZ_WEISS")) = "T" Then tsm_SW.Checked = True Else tsm_SW.Checked = False
            End If

            If iBSStr(GetItemID(drVor, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(drVor, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(drVor, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(drVor, "EXART_PDF")) = "T" Then tsm_EXART_PDF.Checked = True Else tsm_EXART_PDF.Checked = False
            End If

            ' An empty value or P selects CB_PDF, and V selects CB_VOR. Any other value, such as
            ' the D written by L_SETZE_VG, selects CB_DRD.
            If iBSStr(GetItemID(drVor, "AUSGABE")).Trim = "" Then
                CB_PDF.Checked = True
            Else
                If iBSStr(GetItemID(drVor, "AUSGABE")).Trim = "P" Then
                    CB_PDF.Checked = True
                ElseIf iBSStr(GetItemID(drVor, "AUSGABE")).Trim = "V" Then
                    CB_VOR.Checked = True
                Else
                    CB_DRD.Checked = True
                End If
            End If

            ' An empty value resets PanReLi to 0. The value 1 swaps the panels between the
            ' splitter halves. Any other non-empty value leaves both PanReLi and the layout
            ' unchanged.
            If iBSStr(GetItemID(drVor, "PanReLi")) = "" Then
                PanReLi = 0
            Else
                If iBSInt(GetItemID(drVor, "PanReLi")) = 1 Then
                    ' Both panels are removed before either is added, so each half ends up holding
                    ' exactly one of them.
                    SPLITTER_VER.Panel1.Controls.Remove(Panel_LI)
                    SPLITTER_VER.Panel2.Controls.Remove(Panel_RE)
                    SPLITTER_VER.Panel2.Controls.Add(Panel_LI)
                    SPLITTER_VER.Panel1.Controls.Add(Panel_RE)
                    PanReLi = 1
                    Me.tsb_PANRELI.Checked = True
                End If
            End If

            Dim sv As Integer = 0
            Try
                sv = iBSInt(GetItemID(drVor, "SPLITTER_VER"))
                ' A stored distance of 0 falls back to 380.
                If sv = 0 Then sv = 380
                SPLITTER_VER.SplitterDistance = sv
            Catch ex As Exception
                ' An out-of-range splitter distance lands here and falls back to 380.
                SPLITTER_VER.SplitterDistance = 380
            End Try
            SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle

        Catch ex As Exception
            ' A failure while loading the preferences is reported, and the catalog settings
            ' below are still loaded.
            Dim fehlerVG As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' The command is disposed whether loading succeeded or not.
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

        Try
            ' The LKA values are reset first, so they stay empty when the user has no LKA or the
            ' lookup fails.
            lka_tl = ""
            lka_ma = ""
            lka_ge = ""
            lka_lo = ""

            ' Needs at least one row in dtKAUSER. If there is none, the exception is swallowed by
            ' the surrounding Try.
            If iBSStr(dtKAUSER.Rows(0).Item("LKA")).Trim <> "" Then

                Dim cmdLKA As New Odbc.OdbcCommand

                Try
                    cmdLKA.Connection = cnnPGMKAIBS
                    cmdLKA.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
                    cmdLKA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KT_FIRMA
                    cmdLKA.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(dtKAUSER.Rows(0).Item("LKA")).Trim
                    cmdLKA.CommandType = CommandType.Text
                    daKASKAT.SelectCommand = cmdLKA
                    ' A fresh table for each query keeps rows from an earlier lookup out of this
                    ' result.
                    dtKASKAT = New DataTable
                    dtKASKAT.Clear()

                    daKASKAT.Fill(dtKASKAT)
                    ' If no catalog matches, or the inner Try catches an error, the lka_ values
                    ' stay empty.
                    If dtKASKAT.Rows.Count > 0 Then
                        lka_tl = iBSStr(dtKASKAT.Rows(0).Item("UK_TL")).Trim
                        lka_ma = iBSStr(dtKASKAT.Rows(0).Item("UK_MA")).Trim
                        lka_ge = iBSStr(dtKASKAT.Rows(0).Item("UK_GE")).Trim
                        lka_lo = iBSStr(dtKASKAT.Rows(0).Item("UK_LO")).Trim
                    End If
                Catch ex As Exception

                Finally

                End Try
            End If
        Catch ex As Exception

        End Try

        ' The user's catalog falls back to number 1 when it is empty.
        Dim katl As String = iBSStr(dtKAUSER.Rows(0).Item("KATALOG")).Trim
        If katl = "" Then katl = "1"

        Dim cmd As New Odbc.OdbcCommand
        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KT_FIRMA
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = katl
            cmd.CommandType = CommandType.Text
            daKASKAT.SelectCommand = cmd
            ' This replaces the LKA lookup's table; the lka_ values were already copied out of it.
            dtKASKAT = New DataTable
            dtKASKAT.Clear()
            daKASKAT.Fill(dtKASKAT)
            ' A missing catalog is reported through ASK, with text only in T0 and a single OK
            ' button in B0.
            If dtKASKAT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Katalog '" & katl & "' ist im Benutzer nicht definiert!")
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
                ' DollarStatus is 0 while the dialog is shown and is left at -1 after the method
                ' returns.
                DollarStatus = 0
                ASK()
                DollarStatus = -1
                ' Exiting here skips the key and field colors at the end.
                Exit Sub
            Else
                ' The main catalog's values go into the uk_ fields, kept apart from the lka_
                ' values loaded above.
                uk_tl = iBSStr(dtKASKAT.Rows(0).Item("UK_TL")).Trim
                uk_ma = iBSStr(dtKASKAT.Rows(0).Item("UK_MA")).Trim
                uk_ge = iBSStr(dtKASKAT.Rows(0).Item("UK_GE")).Trim
                uk_lo = iBSStr(dtKASKAT.Rows(0).Item("UK_LO")).Trim
            End If
        Catch ex As Exception
            ' A query failure is reported, and the method exits before the colors are set.
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' These colors are applied only when the main catalog was found.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

        DD_KAT.Appearance.ForeColor = FARBE_WIF_V
        DD_KAT.Appearance.BackColor = FARBE_WIF_H

        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H

    End Sub

    ''' <summary>
    ''' Saves the current window and control state into DRVOR. It needs the KAVOR row that L_HOLE_VG
    ''' creates. Without that row, Rows(0) throws and the error message below is shown.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()

        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDB
            dtKAVOR.Clear()
            ' Reloads the row, so the write starts from the string stored most recently.
            daKAVOR.Fill(dtKAVOR)

            Dim cb As New System.Data.Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim drVor As String = ""
            ' Starting from the stored string keeps any keys this method does not write.
            drVor = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)
                If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                    PutItemID(drVor, "MERKER_MAX", "T")
                Else
                    PutItemID(drVor, "MERKER_MAX", "F")
                End If

                ' The current Location and size are written in either window state. L_HOLE_VG
                ' ignores them while MERKER_MAX is T.
                PutItemID(drVor, "X_POS", Me.Location.X)
                PutItemID(drVor, "Y_POS", Me.Location.Y)
                PutItemID(drVor, "ME_X", Me.Width)
                PutItemID(drVor, "ME_Y", Me.Height)

                Dim spv As Integer = 0

                spv = SPLITTER_VER.SplitterDistance
                PutItemID(drVor, "SPLITTER_VER", spv)

                ' Read back into H_NUMMER by L_HOLE_VG under the same key.
                PutItemID(drVor, "LNR", H_NUMMER.Value)

                If tsm_SCHRIST.Checked Then
                    PutItemID(drVor, "tsm_SCHRIST", "T")
                Else
                    PutItemID(drVor, "tsm_SCHRIST", "F")
                End If
                If tsm_TON.Checked Then
                    PutItemID(drVor, "tsm_TON", "T")
                Else
                    PutItemID(drVor, "tsm_TON", "F")
                End If
                If tsm_TT.Checked Then
                    PutItemID(drVor, "tsm_TT", "T")
                Else
                    PutItemID(drVor, "tsm_TT", "F")
                End If
                If tsm_EXART_EXCEL.Checked Then
                    PutItemID(drVor, "EXART_EXCEL", "T")
                Else
                    PutItemID(drVor, "EXART_EXCEL", "F")
                End If
                If tsm_SW.Checked Then
                    PutItemID(drVor, "SCHWARZ_WEISS", "T")
                Else
                    PutItemID(drVor, "SCHWARZ_WEISS", "F")
                End If
                If tsm_EXART_PDF.Checked Then
                    PutItemID(drVor, "EXART_PDF", "T")
                Else
                    PutItemID(drVor, "EXART_PDF", "F")
                End If

                If tsm_QUER.Checked Then
                    PutItemID(drVor, "PDF_QUER", "T")
                Else
                    PutItemID(drVor, "PDF_QUER", "F")
                End If

                ' The first checked item from 9 to 12 wins. If none of them is checked, 8 is
                ' stored.
                If tsm_09.Checked Then
                    PutItemID(drVor, "GRAD", "9")
                Else
                    If tsm_10.Checked Then
                        PutItemID(drVor, "GRAD", "10")
                    Else
                        If tsm_11.Checked Then
                            PutItemID(drVor, "GRAD", "11")
                        Else
                            If tsm_12.Checked Then
                                PutItemID(drVor, "GRAD", "12")
                            Else
                                PutItemID(drVor, "GRAD", "8")
                            End If
                        End If
                    End If
                End If


                ' If none of the three boxes is checked, AUSGABE keeps its previously stored
                ' value.
                If CB_PDF.Checked Then
                    PutItemID(drVor, "AUSGABE", "P")
                ElseIf CB_VOR.Checked Then
                    PutItemID(drVor, "AUSGABE", "V")
                ElseIf CB_DRD.Checked Then
                    PutItemID(drVor, "AUSGABE", "D")
                End If



                ' Takes the height of the grid's active row. If that fails, for example because
                ' there is no active row, the error is ignored and the old GEANZ_ZH is kept.
                Try
                    PutItemID(drVor, "GEANZ_ZH", iBSInt(GEANZ.ActiveRow.Height))
                Catch ex As Exception
                End Try
                ' Stored as text, such as 1. L_HOLE_VG converts it back with iBSInt and compares
                ' it with 1.
                PutItemID(drVor, "PanReLi", iBSStr(PanReLi).Trim)

                .Item("DRVOR") = drVor
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER

            End With
            ' Saves the changed row through the UpdateCommand generated from the builder above.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' Any failure in this method, from a missing row to a failed update, ends in this
            ' message. The Finally block still disposes the command.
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
            DollarStatus = 0
            ASK()
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

    End Sub

#End Region
End Class
