' Loads and saves per-user window and view settings for this form, and loads the selected
' project's header data. L_HOLE_VG reads the KAVOR row for this program and user, creating it with
' defaults on first use. It applies the row's DRVOR settings to window placement, menu check
' states, factor fields, row heights and the splitter, then loads the KABPRO row for PR_FIRMA and
' PROJEKT_NR and sets colors. L_SETZE_VG writes the current state back into the same DRVOR string
' when the form closes, so both methods must agree on the keys and their T/F or scaled-number
' encodings.
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports GL

Partial Class KABPF220

    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Connection"

#End Region
#Region "DataSets"


#End Region
#Region " W E R T E "

    ''' <summary>
    ''' Builds the form's start state in three steps: grid setup, then the stored settings, then the
    ''' project header. Each database step has its own Try, so a failure in the settings block still
    ''' lets the project load run.
    ''' </summary>
    Private Sub L_HOLE_VG()
        ' OZANZ and DRANZ get the same layout context before any data is loaded: firm, this form's
        ' name as program, user, the "STANDARD" layout, the connection string and the
        ' layout-management switch.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Me.Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdOdbc As New OdbcCommand
        cmdOdbc.Parameters.Clear()
        Try
            cmdOdbc.Connection = cnnPGMKAIBS
            ' One KAVOR row per program and user holds all of this form's settings as key/value
            ' items in its DRVOR column, read with GetItemID and written with PutItemID.
            cmdOdbc.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdOdbc.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdOdbc.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdOdbc.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdOdbc
            ' Clearing first keeps rows from an earlier load out of the table, so Rows(0) below is
            ' the row for this program and user.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete commands from the select,
            ' which lets the Update calls here and in L_SETZE_VG write the row back. The True
            ' argument names the parameters after the columns.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim l_DRVOR As String = ""
            ' The row count returned by this Fill decides the branch. With zero rows, a default
            ' row is inserted and saved at once, so L_SETZE_VG later finds a row to update.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim nr As DataRow = dtKAVOR.NewRow
                ' Switches use "T"/"F". MAX and MIN are scaled by 100000, so 120000 and 80000
                ' become the factors 1.2 and 0.8 when read back below.
                PutItemID(l_DRVOR, "tsm_TT", "T")
                PutItemID(l_DRVOR, "GRAD", "8")
                PutItemID(l_DRVOR, "OZANZ_ZH", "25")
                PutItemID(l_DRVOR, "DRANZ_ZH", "25")
                PutItemID(l_DRVOR, "PDF_QUER", "F")
                PutItemID(l_DRVOR, "EXART_EXCEL", "T")
                PutItemID(l_DRVOR, "EXART_PDF", "F")
                PutItemID(l_DRVOR, "MAX", "120000")
                PutItemID(l_DRVOR, "MIN", "80000")
                PutItemID(l_DRVOR, "SPLITTER_VER", "890")
                PutItemID(l_DRVOR, "X_POS", "0")
                PutItemID(l_DRVOR, "Y_POS", "0")
                PutItemID(l_DRVOR, "ME_X", "1200")
                PutItemID(l_DRVOR, "ME_Y", "800")
                PutItemID(l_DRVOR, "MERKER_MAX", "F")
                nr.Item("DRVOR") = l_DRVOR
                nr.Item("PROGRAMM") = Me.Name
                nr.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(nr)
                daKAVOR.Update(dtKAVOR)
            Else
                ' For an existing row, its stored settings string replaces the empty default.
                l_DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ' A maximized window skips the stored position and size entirely.
            If iBSStr(GetItemID(l_DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim txt_bg_x As Integer = 1200
                Dim txt_bg_y As Integer = 800
                Try
                    txt_bg_x = iBSInt(GetItemID(l_DRVOR, "ME_X"))
                    txt_bg_y = iBSInt(GetItemID(l_DRVOR, "ME_Y"))
                    ' Sizes under 200 pixels, or values that fail to convert, fall back to 1200 x
                    ' 800.
                    If txt_bg_x < 200 Then txt_bg_x = 1200
                    If txt_bg_y < 200 Then txt_bg_y = 800
                Catch ex As Exception
                    txt_bg_x = 1200
                    txt_bg_y = 800
                End Try
                X_POS = iBSInt(GetItemID(l_DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(l_DRVOR, "Y_POS"))
                ' An X position of 0 means a centered start, whatever Y_POS holds, and the stored
                ' size is then not applied either.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, txt_bg_x, txt_bg_y)
                End If
            End If
            ' The stored position is compared with each screen's right and bottom edge on the
            ' desktop. When no screen reaches X_POS and Y_POS, the check fails and the window is
            ' reset through tsm_NORM.
            Dim l_screen() As Screen = Screen.AllScreens
            Dim l_ok As Boolean = False
            Dim l_bildschirm As String = ""
            For Each l_screen_einzel As Screen In l_screen
                l_bildschirm += l_screen_einzel.DeviceName
                Dim l_width As Integer = l_screen_einzel.Bounds.Right
                Dim l_hight As Integer = l_screen_einzel.Bounds.Bottom
                ' Example: one screen at 0,0 with 1920 x 1080 has Right 1920 and Bottom 1080. A
                ' stored position of 2500,100 fails here and the window is reset, while 1500,900
                ' passes.
                If X_POS <= l_width AndAlso Y_POS <= l_hight Then
                    l_ok = True
                    Exit For
                End If
            Next
            If Not l_ok Then
                ' StartMerker is cleared while the reset click runs and set back afterwards, so
                ' the Paint handler still performs its one-time focus move.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' A missing key and "F" both leave the option off. Only "T" turns it on, and it also
            ' runs L_SCHRIST right away.
            If iBSStr(GetItemID(l_DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(l_DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If


            ' Unlike the option above, a missing key counts as on, so a settings string without
            ' this key starts with it checked; any value other than "T" turns it off.
            If iBSStr(GetItemID(l_DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(l_DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If

            End If

            ' Excel export defaults to on when the key is missing, and PDF export (below) defaults
            ' to off. The two are read independently, so both can end up checked.
            If iBSStr(GetItemID(l_DRVOR, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(l_DRVOR, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If

            End If


            If iBSStr(GetItemID(l_DRVOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(l_DRVOR, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If


            ' Stored values are integers scaled by 100000, so 120000 / 100000 = 1.2. A zero result
            ' falls back to the defaults 1.2 and 0.8.
            FAKTOR_MAX.Value = iBSDec(GetItemID(l_DRVOR, "MAX")) / 100000
            If FAKTOR_MAX.Value = 0 Then FAKTOR_MAX.Value = 1.2
            FAKTOR_MIN.Value = iBSDec(GetItemID(l_DRVOR, "MIN")) / 100000
            If FAKTOR_MIN.Value = 0 Then FAKTOR_MIN.Value = 0.8

            ' Row heights for the two grids, with zero falling back to 25. They are only read into
            ' fields here; L_SETZE_VG writes them back from each grid's active row height.
            ozanz_zh = iBSInt(GetItemID(l_DRVOR, "OZANZ_ZH"))
            If ozanz_zh = 0 Then ozanz_zh = 25
            dranz_zh = iBSInt(GetItemID(l_DRVOR, "DRANZ_ZH"))
            If dranz_zh = 0 Then dranz_zh = 25


            If iBSStr(GetItemID(l_DRVOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(l_DRVOR, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' Only "9" to "12" select their own menu item; every other value, including "8",
            ' checks tsm_08. Only the matched item is set, and the others keep their designer
            ' state.
            If iBSStr(GetItemID(l_DRVOR, "GRAD")) = "9" Then
                tsm_09.Checked = True
            Else
                If iBSStr(GetItemID(l_DRVOR, "GRAD")) = "10" Then
                    tsm_10.Checked = True
                Else
                    If iBSStr(GetItemID(l_DRVOR, "GRAD")) = "11" Then
                        tsm_11.Checked = True
                    Else
                        If iBSStr(GetItemID(l_DRVOR, "GRAD")) = "12" Then
                            tsm_12.Checked = True
                        Else
                            tsm_08.Checked = True
                        End If

                    End If
                End If
            End If

            Dim l_splitter_ver As Integer = 0
            ' The splitter distance falls back to 890 when the stored value is zero or cannot be
            ' converted.
            Try
                l_splitter_ver = iBSInt(GetItemID(l_DRVOR, "SPLITTER_VER"))
                If l_splitter_ver = 0 Then
                    l_splitter_ver = 890
                End If
            Catch ex As Exception
                l_splitter_ver = 890
            End Try
            SPLITTER_VER.SplitterDistance = l_splitter_ver
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            ' Any failure in the settings block is reported through GL.Fehlermeldung, and startup
            ' continues with whatever was applied so far.
            Dim ObjTr = New Diagnostics.StackTrace()
            Dim fm = New GL.Fehlermeldung(ObjTr, ex, False, "")
        Finally
            ' The disposed command stays assigned as daKAVOR's SelectCommand, so L_SETZE_VG builds
            ' a fresh one before it reads again.
            If Not IsNothing(cmdOdbc) Then
                cmdOdbc.Dispose()
            End If
        End Try


        Dim icmdOdbc As New OdbcCommand
        Try
            icmdOdbc.Connection = cnnPGMKAIBS
            ' The project row is selected by firm number and project number, and only the first
            ' returned row is used.
            icmdOdbc.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

            icmdOdbc.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            icmdOdbc.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR

            icmdOdbc.CommandType = CommandType.Text
            daKABPRO.SelectCommand = icmdOdbc
            daKABPRO.Fill(dtKABPRO)

            ' Proofen
            If dtKABPRO.Rows.Count = 0 Then
                ' When no project is found, a message with one text line (T0), one OK button (B0)
                ' and BI set to "F" is shown through ASK, and then the form closes.
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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
                Me.Close()
                ' Exit Try jumps to Finally, so the command is still disposed and the color setup
                ' after End Try still runs on the closing form.
                Exit Try
            End If

            ' The caption joins the number and the descriptions with " - ", stopping at the last
            ' filled one of KUBEZ2 and KUBEZ3. For example, "4711", "Hall", "", "" gives "4711 -
            ' Hall", while a filled KUBEZ3 adds all three descriptions.
            Dim l_projekt_nr As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim l_projekt_t1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim l_projekt_t2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim l_projekt_t3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            If l_projekt_t3 <> "" Then
                A_PROJEKT.Text = l_projekt_nr & " - " & l_projekt_t1 & " - " & l_projekt_t2 & " - " & l_projekt_t3
            ElseIf l_projekt_t2 <> "" Then
                A_PROJEKT.Text = l_projekt_nr & " - " & l_projekt_t1 & " - " & l_projekt_t2
            Else
                A_PROJEKT.Text = l_projekt_nr & " - " & l_projekt_t1
            End If

            ' Each *_STELLEN column of the project row is copied into its G_OZ field. This runs
            ' only when a project row was found, so otherwise the fields keep their earlier
            ' values.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception
            Dim ObjTr = New Diagnostics.StackTrace()
            Dim fm = New GL.Fehlermeldung(ObjTr, ex, False, "")
            ' On a database error the form is closed after the error is reported.
            Me.Close()
        Finally
            If Not IsNothing(icmdOdbc) Then
                icmdOdbc.Dispose()
            End If
        End Try

        ' The colors come from fields set outside this method and are applied even when the
        ' project load failed.
        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H

        ' SUMMEN
        SUMME_IST.Appearance.ForeColor = FARBE_WIF_V
        SUMME_IST.Appearance.BackColor = FARBE_WIF_H
        SUMME_SOL.Appearance.ForeColor = FARBE_WIF_V
        SUMME_SOL.Appearance.BackColor = FARBE_WIF_H

        ' Faktoren 
        FAKTOR_LIN.Value = 1
        ' FAKTOR_LIN is reset to 1 on every load and, unlike FAKTOR_MAX and FAKTOR_MIN, is not
        ' stored in the settings.
        FAKTOR_LIN.Appearance.ForeColor = FARBE_ANZ_V
        FAKTOR_LIN.Appearance.BackColor = FARBE_ANZ_H
        FAKTOR_MAX.Appearance.ForeColor = FARBE_ANZ_V
        FAKTOR_MAX.Appearance.BackColor = FARBE_ANZ_H
        FAKTOR_MIN.Appearance.ForeColor = FARBE_ANZ_V
        FAKTOR_MIN.Appearance.BackColor = FARBE_ANZ_H

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

    End Sub

    ''' <summary>
    ''' Writes the current window and view state back into the KAVOR row for this program and user,
    ''' and expects the row that L_HOLE_VG created. A missing row or a failed update ends in the
    ''' "Fehler beim Schreiben der Vorlagen" message rather than an exception.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdOdbc As New OdbcCommand
        cmdOdbc.Parameters.Clear()
        Try
            cmdOdbc.Connection = cnnPGMKAIBS
            cmdOdbc.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdOdbc.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdOdbc.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdOdbc.CommandType = CommandType.Text

            ' The select command and the builder are rebuilt because the command used in L_HOLE_VG
            ' was disposed. The builder needs a live SelectCommand to generate the write commands.
            daKAVOR.SelectCommand = cmdOdbc
            dtKAVOR.Clear()


            daKAVOR.Fill(dtKAVOR)


            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim l_DRVOR As String = ""
            ' Starting from the stored string keeps keys that this method does not write, such as
            ' OZANZ_ZH when no grid row is active.
            l_DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dim myVorlage As DataRow = dtKAVOR.Rows(0)
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(l_DRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(l_DRVOR, "MERKER_MAX", "F")
            End If
            ' Location and size are stored even when the window is maximized; L_HOLE_VG ignores
            ' them while MERKER_MAX is "T".
            PutItemID(l_DRVOR, "X_POS", Me.Location.X)
            PutItemID(l_DRVOR, "Y_POS", Me.Location.Y)
            PutItemID(l_DRVOR, "ME_X", Me.Width)
            PutItemID(l_DRVOR, "ME_Y", Me.Height)
            Dim l_splitter_ver As Integer = 0
            l_splitter_ver = SPLITTER_VER.SplitterDistance
            PutItemID(l_DRVOR, "SPLITTER_VER", l_splitter_ver)


            If tsm_EXART_EXCEL.Checked Then
                PutItemID(l_DRVOR, "EXART_EXCEL", "T")
            Else
                PutItemID(l_DRVOR, "EXART_EXCEL", "F")
            End If


            If tsm_SCHRIST.Checked Then
                PutItemID(l_DRVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(l_DRVOR, "tsm_SCHRIST", "F")
            End If
            If tsm_TT.Checked Then
                PutItemID(l_DRVOR, "tsm_TT", "T")
            Else
                PutItemID(l_DRVOR, "tsm_TT", "F")
            End If


            If tsm_EXART_PDF.Checked Then
                PutItemID(l_DRVOR, "EXART_PDF", "T")
            Else
                PutItemID(l_DRVOR, "EXART_PDF", "F")
            End If

            ' Factors are scaled back to integers, the reverse of the division in L_HOLE_VG: 1.2 *
            ' 100000 = 120000. Digits beyond the fifth decimal are lost when the product is
            ' converted to Integer.
            Dim i4 As Integer = FAKTOR_MAX.Value * 100000
            PutItemID(l_DRVOR, "MAX", i4)

            Dim i5 As Integer = FAKTOR_MIN.Value * 100000
            PutItemID(l_DRVOR, "MIN", i5)

            If tsm_QUER.Checked Then
                PutItemID(l_DRVOR, "PDF_QUER", "T")
            Else
                PutItemID(l_DRVOR, "PDF_QUER", "F")
            End If

            ' Mirrors the GRAD decoding in L_HOLE_VG. The first checked item among tsm_09 to
            ' tsm_12 wins; otherwise "8" is stored.
            If tsm_09.Checked Then
                PutItemID(l_DRVOR, "GRAD", "9")
            Else
                If tsm_10.Checked Then
                    PutItemID(l_DRVOR, "GRAD", "10")
                Else
                    If tsm_11.Checked Then
                        PutItemID(l_DRVOR, "GRAD", "11")
                    Else
                        If tsm_12.Checked Then
                            PutItemID(l_DRVOR, "GRAD", "12")
                        Else
                            PutItemID(l_DRVOR, "GRAD", "8")
                        End If

                    End If
                End If
            End If
            ' With no active row, ActiveRow.Height throws, and the empty Catch then keeps the
            ' previous height in the string.
            Try
                PutItemID(l_DRVOR, "OZANZ_ZH", iBSInt(OZANZ.ActiveRow.Height))
            Catch ex As Exception
            End Try
            Try
                PutItemID(l_DRVOR, "DRANZ_ZH", iBSInt(DRANZ.ActiveRow.Height))
            Catch ex As Exception
            End Try

            ' PROGRAMM and BENUTZER are written again with the same values, so only DRVOR changes.
            ' Update sends it through the builder's update command.
            myVorlage.Item("DRVOR") = l_DRVOR
            myVorlage.Item("PROGRAMM") = Me.Name
            myVorlage.Item("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorlagen")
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

        Finally
            If Not IsNothing(cmdOdbc) Then
                cmdOdbc.Dispose()
            End If
        End Try

    End Sub

#End Region
#Region "Form"

    ''' <summary>
    ''' On close, F7's back color is switched to F7Farbe for about 100 ms and restored, and then the
    ''' settings are saved. L_SETZE_VG must run before the connections close, since it uses
    ''' cnnPGMKAIBS.
    ''' </summary>
    Private Sub KABPF220_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        ' Refresh paints the changed color before the thread sleeps; without it the short color
        ' change would not be drawn.
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Call L_SETZE_VG()
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KABPF220_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub KABPF220_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
    End Sub

    ''' <summary>
    ''' StartMerker makes the first Paint after startup move focus to SUMME_SOL once. Later repaints
    ''' leave focus alone until the flag is set to True again.
    ''' </summary>
    Private Sub KABPF220_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If StartMerker Then
            SUMME_SOL.Focus()
            StartMerker = False
        End If
    End Sub

#End Region

End Class
