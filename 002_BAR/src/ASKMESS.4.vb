' Loads the per-user window and display settings of the ASKMESS form from the KAVOR table and
' applies them to the form, its splitters and its menu items. The settings are keyed items inside
' one DRVOR text column, read with GetItemID and written with PutItemID, in the row matching the
' form name and AppVar.BENUTZER. If no such row exists, one is created with a default size and
' splitter value. Both ODBC connections are opened first, and the KAVOR adapter gets generated
' insert, update and delete commands so it can write rows back. Size, position, splitters, sounds,
' font, flags and colours are then set in turn, each with its own fallback when the stored item is
' empty or unknown.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Data.Odbc
Imports GL

Partial Public Class ASKMESS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The centring choice made through StartPosition only takes effect if this runs before the
    ''' form is first shown.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' A failed open sets DollarStatus to -999 and shows the error, but the method carries on.
        ' The query below then throws and ends in the outer Catch, which stays silent because the
        ' connection is not open.
        Try
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
            Call MsgBox(ex.Message)
        End Try

        ' Declared outside the Try so the Finally can dispose it on every path.
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS
            ' ODBC parameters are positional '?' markers, so the Add order must match the SQL:
            ' program name first, user second.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            ' Clearing first keeps rows from an earlier call out of the table.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete SQL from the select's result schema,
            ' and True names the parameters after the columns. Update and delete generation needs
            ' a key or unique column in the result, otherwise it throws and the outer Catch takes
            ' over.
            Dim scb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = scb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = scb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = scb.GetDeleteCommand(True)

            Dim DR_VOR As String = ""
            ' The second Fill re-runs the query, and its returned row count picks the branch. Zero
            ' means there is no saved row for this form and user yet, so one is built with size
            ' 940 x 340 and horizontal splitter 150 and saved at once through the generated insert
            ' command. Otherwise only the first row's DRVOR is used.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim NEWZEILE As DataRow = dtKAVOR.NewRow
                Call PutItemID(DR_VOR, "ME_X", "940")
                Call PutItemID(DR_VOR, "ME_Y", "340")
                Call PutItemID(DR_VOR, "SPLITTER_HOR", "150")
                NEWZEILE("DRVOR") = DR_VOR
                NEWZEILE("PROGRAMM") = Me.Name
                NEWZEILE("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(NEWZEILE)
                daKAVOR.Update(dtKAVOR)
            Else
                ' A DBNull DRVOR throws on this conversion to String and ends in the outer Catch.
                DR_VOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            Dim SIZE_X As Integer = 940
            Dim SIZE_Y As Integer = 340
            Try
                SIZE_X = iBSInt(GetItemID(DR_VOR, "ME_X"))
                SIZE_Y = iBSInt(GetItemID(DR_VOR, "ME_Y"))
                ' Each axis falls back on its own when it is below 100. For example, ME_X 50 and
                ' ME_Y 500 give 940 x 500, while a conversion error resets both axes.
                If SIZE_X < 100 Then SIZE_X = 940
                If SIZE_Y < 100 Then SIZE_Y = 340
            Catch ex As Exception
                SIZE_X = 940
                SIZE_Y = 340
            End Try

            ' x_pos and y_pos are form fields, used below both for placement and for the screen
            ' check.
            x_pos = iBSInt(GetItemID(DR_VOR, "X_POS"))
            y_pos = iBSInt(GetItemID(DR_VOR, "Y_POS"))

            ' An empty ZENTRIERT counts as centred; only a value other than 'T' turns centring
            ' off.
            If iBSStr(GetItemID(DR_VOR, "ZENTRIERT")).Trim = "" Then
                tsm_CENTER.Checked = True
            Else
                If iBSStr(GetItemID(DR_VOR, "ZENTRIERT")).Trim = "T" Then
                    tsm_CENTER.Checked = True
                Else
                    tsm_CENTER.Checked = False
                End If
            End If

            If tsm_CENTER.Checked = True Then
                StartPosition = Windows.Forms.FormStartPosition.CenterScreen
            Else
                ' Only the position comes from the settings here. Width and height are the current
                ' ones, because the saved size is applied further down.
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            Dim SCREENS() As Screen

            SCREENS = Screen.AllScreens

            Dim SCREEN1_OK As Boolean = True
            Dim SCREENS_X As String

            SCREENS_X = ""
            ' The unconditional Exit For means only the first screen in AllScreens is checked. For
            ' example, a first screen of 1920 x 1080 with x_pos 2500 gives SCREEN1_OK False, while
            ' x_pos 1000 and y_pos 500 leave it True. Only the upper bounds are tested, so
            ' negative positions pass.
            For Each SCRN In SCREENS
                SCREENS_X = SCREENS_X & SCRN.DeviceName
                Dim WID As Integer = SCRN.Bounds.Width
                Dim HEI As Integer = SCRN.Bounds.Height

                If x_pos > WID Then
                    SCREEN1_OK = False
                    Exit For
                End If
                If y_pos > HEI Then
                    SCREEN1_OK = False
                    Exit For
                End If
                Exit For
            Next SCRN


            ' StartMerker is False while tsm_NORM's click is simulated and True again afterwards,
            ' so its click handler sees the flag cleared during this call.
            If Not SCREEN1_OK Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' As with ZENTRIERT, an empty MAUTO counts as checked.
            If iBSStr(GetItemID(DR_VOR, "MAUTO")).Trim = "" Then
                tsm_MAUTO.Checked = True
            Else
                If iBSStr(GetItemID(DR_VOR, "MAUTO")).Trim = "T" Then
                    tsm_MAUTO.Checked = True
                Else
                    tsm_MAUTO.Checked = False
                End If
            End If

            ' LINKS is the reverse: empty means unchecked, and only 'T' checks it.
            If iBSStr(GetItemID(DR_VOR, "LINKS")).Trim = "" Then
                tsm_LINKS.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "LINKS")).Trim = "T" Then
                    tsm_LINKS.Checked = True
                Else
                    tsm_LINKS.Checked = False
                End If
            End If

            ' The saved size is applied after the placement above, so it is the size the form
            ' finally keeps.
            Me.Width = SIZE_X
            Me.Height = SIZE_Y

            ' SplitterDistance throws when the value lies outside what the container size and
            ' panel minimums allow. An invalid saved distance therefore lands in the Catch and 150
            ' is used; a stored 0 is also replaced by 150.
            SPLITTER_HOR.BorderStyle = BorderStyle.FixedSingle
            Dim SPL_POS As Integer = 0
            Try
                SPL_POS = iBSInt(GetItemID(DR_VOR, "SPLITTER_HOR"))
                If SPL_POS = 0 Then SPL_POS = 150
                SPLITTER_HOR.SplitterDistance = SPL_POS
            Catch ex As Exception
                SPLITTER_HOR.SplitterDistance = 150
            End Try

            ' Same pattern with 893 as fallback. A row created above carries no SPLITTER_VER item.
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
            Try
                SPL_POS = iBSInt(GetItemID(DR_VOR, "SPLITTER_VER"))
                If SPL_POS = 0 Then SPL_POS = 893
                SPLITTER_VER.SplitterDistance = SPL_POS
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 893
            End Try

            ' Matching is exact and case-sensitive, so 'Blop' and 'plop' select different items,
            ' and any other value, empty included, checks item 00. Ton_I keeps the raw stored
            ' string even when it matched nothing.
            If iBSStr(GetItemID(DR_VOR, "TON_I")) = "pfft" Then
                tsmi_I_01.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_I")) = "door" Then
                tsmi_I_02.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_I")) = "plop" Then
                tsmi_I_03.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_I")) = "Blop" Then
                tsmi_I_04.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_I")) = "Throw_Knife" Then
                tsmi_I_05.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_I")) = "Reload" Then
                tsmi_I_06.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_I")) = "Tick" Then
                tsmi_I_07.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_I")) = "Flyby" Then
                tsmi_I_08.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_I")) = "Woosh" Then
                tsmi_I_09.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_I")) = "Button_Click_Off" Then
                tsmi_I_10.Checked = True
            Else
                tsmi_I_00.Checked = True
            End If
            Ton_I = iBSStr(GetItemID(DR_VOR, "TON_I"))

            ' TON_F uses the same ten names and the same fallback to item 00.
            If iBSStr(GetItemID(DR_VOR, "TON_F")) = "pfft" Then
                tsmi_F_01.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_F")) = "door" Then
                tsmi_F_02.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_F")) = "plop" Then
                tsmi_F_03.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_F")) = "Blop" Then
                tsmi_F_04.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_F")) = "Throw_Knife" Then
                tsmi_F_05.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_F")) = "Reload" Then
                tsmi_F_06.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_F")) = "Tick" Then
                tsmi_F_07.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_F")) = "Flyby" Then
                tsmi_F_08.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_F")) = "Woosh" Then
                tsmi_F_09.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "TON_F")) = "Button_Click_Off" Then
                tsmi_F_10.Checked = True
            Else
                tsmi_F_00.Checked = True
            End If
            Ton_F = iBSStr(GetItemID(DR_VOR, "TON_F"))

            ' S holds the item read once instead of calling GetItemID in every branch; the
            ' matching is the same as above.
            Dim S As String = ""

            S = iBSStr(GetItemID(DR_VOR, "TON_W"))
            If S = "pfft" Then
                tsmi_W_01.Checked = True
            ElseIf S = "door" Then
                tsmi_W_02.Checked = True
            ElseIf S = "plop" Then
                tsmi_W_03.Checked = True
            ElseIf S = "Blop" Then
                tsmi_W_04.Checked = True
            ElseIf S = "Throw_Knife" Then
                tsmi_W_05.Checked = True
            ElseIf S = "Reload" Then
                tsmi_W_06.Checked = True
            ElseIf S = "Tick" Then
                tsmi_W_07.Checked = True
            ElseIf S = "Flyby" Then
                tsmi_W_08.Checked = True
            ElseIf S = "Woosh" Then
                tsmi_W_09.Checked = True
            ElseIf S = "Button_Click_Off" Then
                tsmi_W_10.Checked = True
            Else
                tsmi_W_00.Checked = True
            End If
            Ton_W = S

            ' TON_E follows the same mapping, and Ton_E again keeps the raw value.
            S = iBSStr(GetItemID(DR_VOR, "TON_E"))
            If S = "pfft" Then
                tsmi_E_01.Checked = True
            ElseIf S = "door" Then
                tsmi_E_02.Checked = True
            ElseIf S = "plop" Then
                tsmi_E_03.Checked = True
            ElseIf S = "Blop" Then
                tsmi_E_04.Checked = True
            ElseIf S = "Throw_Knife" Then
                tsmi_E_05.Checked = True
            ElseIf S = "Reload" Then
                tsmi_E_06.Checked = True
            ElseIf S = "Tick" Then
                tsmi_E_07.Checked = True
            ElseIf S = "Flyby" Then
                tsmi_E_08.Checked = True
            ElseIf S = "Woosh" Then
                tsmi_E_09.Checked = True
            ElseIf S = "Button_Click_Off" Then
                tsmi_E_10.Checked = True
            Else
                tsmi_E_00.Checked = True
            End If
            Ton_E = S

            ' Only the two-digit strings '08' to '12' are recognised. Anything else, including
            ' '8', checks tsmi_10.
            If iBSStr(GetItemID(DR_VOR, "FONT")) = "08" Then
                tsmi_08.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "FONT")) = "09" Then
                tsmi_09.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "FONT")) = "10" Then
                tsmi_10.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "FONT")) = "11" Then
                tsmi_11.Checked = True
            ElseIf iBSStr(GetItemID(DR_VOR, "FONT")) = "12" Then
                tsmi_12.Checked = True
            Else
                tsmi_10.Checked = True
            End If

            ' Unlike most items above, FETT and ANIMIERT are compared untrimmed, so only exactly
            ' 'T' checks them.
            If iBSStr(GetItemID(DR_VOR, "FETT")) = "" Then
                tsm_FETT.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "FETT")) = "T" Then
                    tsm_FETT.Checked = True
                Else
                    tsm_FETT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_VOR, "ANIMIERT")) = "" Then
                tsm_ANIMIERT.Checked = False
            Else
                If iBSStr(GetItemID(DR_VOR, "ANIMIERT")) = "T" Then
                    tsm_ANIMIERT.Checked = True
                Else
                    tsm_ANIMIERT.Checked = False
                End If
            End If

            ' The stored key for blue is the English 'Blue', while the combo text is 'Blau'. A
            ' stored 'Blau' falls into the default branch, which sets the same dark blue and text
            ' anyway.
            If iBSStr(GetItemID(DR_VOR, "TFARBE")).Trim = "Blue" Then
                TFarbe = Color.DarkBlue
                tscb_TFARBE.Text = "Blau"
            ElseIf iBSStr(GetItemID(DR_VOR, "TFARBE")).Trim = "Schwarz" Then
                TFarbe = Color.Black
                tscb_TFARBE.Text = "Schwarz"
            ElseIf iBSStr(GetItemID(DR_VOR, "TFARBE")).Trim = "Rot" Then
                TFarbe = Color.Red
                tscb_TFARBE.Text = "Rot"
            ElseIf iBSStr(GetItemID(DR_VOR, "TFARBE")).Trim = "Grün" Then
                TFarbe = Color.DarkGreen
                tscb_TFARBE.Text = "Grün"
            Else
                TFarbe = Color.DarkBlue
                tscb_TFARBE.Text = "Blau"
            End If
            tscb_TFARBE.ForeColor = TFarbe

            ' Background choices map to light shades, and unknown or empty values give white. The
            ' combo then shows black text on the chosen colour.
            If iBSStr(GetItemID(DR_VOR, "HFARBE")).Trim = "Weiß" Then
                HFarbe = Color.White
                tscb_HFARBE.Text = "Weiß"
            ElseIf iBSStr(GetItemID(DR_VOR, "HFARBE")).Trim = "Grau" Then
                HFarbe = Color.LightGray
                tscb_HFARBE.Text = "Grau"
            ElseIf iBSStr(GetItemID(DR_VOR, "HFARBE")).Trim = "Blau" Then
                HFarbe = Color.LightBlue
                tscb_HFARBE.Text = "Blau"
            ElseIf iBSStr(GetItemID(DR_VOR, "HFARBE")).Trim = "Grün" Then
                HFarbe = Color.LightGreen
                tscb_HFARBE.Text = "Grün"
            ElseIf iBSStr(GetItemID(DR_VOR, "HFARBE")).Trim = "Gelb" Then
                HFarbe = Color.LightYellow
                tscb_HFARBE.Text = "Gelb"
            ElseIf iBSStr(GetItemID(DR_VOR, "HFARBE")).Trim = "Rot" Then
                HFarbe = Color.LightPink
                tscb_HFARBE.Text = "Rot"
            Else
                HFarbe = Color.White
                tscb_HFARBE.Text = "Weiß"
            End If

            tscb_HFARBE.ForeColor = Color.Black
            tscb_HFARBE.BackColor = HFarbe

        Catch ex As Exception
            ' Any exception from the query down to the colours ends here. While the KAVOR
            ' connection is open it shows the missing-table message, whatever its real cause;
            ' a failed open was already reported above. Settings after the failing step keep their
            ' previous values.
            If cnnPGMKAIBS.State = ConnectionState.Open Then
                Call MsgBox("Laden / Speichern der Voreinstellungen " & vbLf &
                                   "wegen nicht vorhandene Tabelle KAVOR " & vbLf &
                                   "nicht möglich.")
            End If

        Finally
            ' Runs on success and failure alike, so the command is released even when the query
            ' threw.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        Try
            ' DayOfWeek.ToString returns the English enum names whatever the culture, so these
            ' comparisons do not depend on locale. Every branch assigns DarkBlue, so FTAbs ends as
            ' DarkBlue on any day.
            If Date.Today.DayOfWeek.ToString = "Monday" Then
                FTAbs = Color.DarkBlue
            ElseIf Date.Today.DayOfWeek.ToString = "Tuesday" Then
                FTAbs = Color.DarkBlue
            ElseIf Date.Today.DayOfWeek.ToString = "Wednesday" Then
                FTAbs = Color.DarkBlue
            ElseIf Date.Today.DayOfWeek.ToString = "Thursday" Then
                FTAbs = Color.DarkBlue
            ElseIf Date.Today.DayOfWeek.ToString = "Friday" Then
                FTAbs = Color.DarkBlue
            Else
                FTAbs = Color.DarkBlue
            End If
        Catch ex As Exception
        End Try

    End Sub

End Class
