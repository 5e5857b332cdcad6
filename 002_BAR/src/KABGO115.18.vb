' Loads this form's saved settings for the current program and user from the KAVOR table and
' applies them, then loads the current project from KABPRO. The settings are one keyed string in
' the DRVOR column. When no row exists yet, a default string is built and inserted at once, so
' later loads find it. The string sets the window state and bounds, menu check marks, the
' row-count fields and six splitter distances, with fallbacks for empty or zero entries. Errors in
' the settings stage end the method before the project is read; otherwise it finishes by binding
' PART to dtKABPOA.
Imports GL

Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Order matters here: settings first, then the project, then the PART binding. Both error
    ''' paths in the settings stage return before the later stages run.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim KAVOR As New Odbc.OdbcCommand
        Dim VG_SATZ As String

        Dim screen As Windows.Forms.Screen

        Dim SCREEN_W As Integer
        Dim SCREEN_H As Integer

        Dim LAENGE As Integer

        Dim dr As DataRow
        Dim me_x As Integer
        Dim me_y As Integer

        KAVOR.Parameters.Clear()


        ' Voreinstellungen aus der Datenbank lesen
        Using KAVOR
        Try
            ' The query is keyed by Me.Name and AppVar.BENUTZER, so each form and user pair has
            ' its own settings row.
            KAVOR.Connection = cnnPGMKAIBS
            KAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and " &
                                                           "BENUTZER = ?"
            KAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            KAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            KAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = KAVOR
            ' Clearing the table first makes Rows(0) below the row for this program and user, not
            ' a row left over from an earlier fill.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim bKAVOR As Odbc.OdbcCommandBuilder
            bKAVOR = New Odbc.OdbcCommandBuilder(daKAVOR)
            ' The builder derives insert, update and delete commands from the SELECT on daKAVOR.
            ' The Update call for a new default row depends on the insert command being set here.
            daKAVOR.InsertCommand = bKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = bKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = bKAVOR.GetDeleteCommand(True)
            VG_SATZ = ""

            ' A new default row gets MERKER_MAX "T" and no ME_X, ME_Y, X_POS or Y_POS entries, so
            ' a first start always opens maximized.
            If dtKAVOR.Rows.Count = 0 Then
                dr = dtKAVOR.NewRow
                ' Leere Voreinstellungen
                PutItemID(VG_SATZ, "tsm_EIZ", "F")
                PutItemID(VG_SATZ, "tsm_TT", "T")
                PutItemID(VG_SATZ, "GRAD", "8")
                PutItemID(VG_SATZ, "DRANZ_ZH", "25")
                PutItemID(VG_SATZ, "PDF_QUER", "F")
                PutItemID(VG_SATZ, "SCHWARZ_WEISS", "F")
                PutItemID(VG_SATZ, "EXART_EXCEL", "T")
                PutItemID(VG_SATZ, "EXART_PDF", "F")
                PutItemID(VG_SATZ, "BIPO_ANZ", "F")
                PutItemID(VG_SATZ, "PGANZ_ZH", "25")
                PutItemID(VG_SATZ, "GOANZ_ZH", "25")
                PutItemID(VG_SATZ, "BIANZ_ZH", "25")
                PutItemID(VG_SATZ, "SGANZ_ZH", "25")
                PutItemID(VG_SATZ, "OZANZ_ZH", "25")
                PutItemID(VG_SATZ, "FAUTO", "T")
                PutItemID(VG_SATZ, "SPLITTER_TEX", "100")
                PutItemID(VG_SATZ, "SPLITTER_URE", "600")
                PutItemID(VG_SATZ, "SPLITTER_ULI", "300")
                PutItemID(VG_SATZ, "SPLITTER_ORE", "450")
                PutItemID(VG_SATZ, "SPLITTER_OLI", "300")
                PutItemID(VG_SATZ, "SPLITTER_GES", "410")
                PutItemID(VG_SATZ, "MERKER_MAX", "T")
                ' VG_SATZ now holds every default entry added by the PutItemID calls above, and it
                ' is stored in DRVOR together with the program and user keys.
                dr("DRVOR") = VG_SATZ
                dr("PROGRAMM") = Me.Name
                dr("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(dr)
                ' The new row is written straight away, so the next load takes the Else branch and
                ' reads DRVOR.
                daKAVOR.Update(dtKAVOR)
            Else
                VG_SATZ = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            End If
            If iBSStr(GetItemID(VG_SATZ, "MERKER_MAX")) = "T" Then PutItemID(VG_SATZ, "MERKER_MAX", "T")
            ' A MERKER_MAX of "T" maximizes the form. Any other non-empty value restores the saved
            ' position and size.
            If iBSStr(GetItemID(VG_SATZ, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                ' 1280 by 1024 is the fallback size, used when the saved size is below 200 in
                ' either direction or cannot be read. For example, ME_X "150" with ME_Y "900"
                ' gives 1280 by 900.
                me_x = 1280
                me_y = 1024
                Try
                    me_x = iBSInt(GetItemID(VG_SATZ, "ME_X"))
                    me_y = iBSInt(GetItemID(VG_SATZ, "ME_Y"))
                    If me_x < 200 Then me_x = 1280
                    If me_y < 200 Then me_y = 1024
                Catch ex As Exception
                    me_x = 1280
                    me_y = 1024
                End Try
                ' X_POS and Y_POS are only read on this restored path. When the form is maximized,
                ' x_pos and y_pos keep the values they already had for the screen check below.
                x_pos = iBSInt(GetItemID(VG_SATZ, "X_POS"))
                y_pos = iBSInt(GetItemID(VG_SATZ, "Y_POS"))
                Me.SetDesktopBounds(x_pos, y_pos, me_x, me_y)
            End If
            ' A missing MERKER_MAX entry also maximizes, even after the saved bounds have been
            ' applied above.
            If iBSStr(GetItemID(VG_SATZ, "MERKER_MAX")) = "" Then Me.WindowState = FormWindowState.Maximized

            ' Prüfen ob das Fenster auf dem "gemerkten" Bildschirm steht

            Dim screens() As Windows.Forms.Screen = Windows.Forms.Screen.AllScreens
            Dim screen1 As Boolean = True
            Dim sName As String = ""


            ' screen1 turns False as soon as any screen is narrower than x_pos or shorter than
            ' y_pos. Each screen's own size is compared, not the combined desktop.
            For Each screen In screens
                sName = sName & screen.DeviceName
                SCREEN_W = screen.Bounds.Width()
                SCREEN_H = screen.Bounds.Height()
                If x_pos > SCREEN_W Then
                    screen1 = False
                    Exit For
                End If
                If y_pos > SCREEN_H Then
                    screen1 = False
                    Exit For
                End If
            Next screen

            ' If the saved position lies off a screen, the form is reset through the tsm_NORM menu
            ' item's click handler. StartMerker is lowered only for the length of that click.
            If Not screen1 Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If
            ' Most flags follow one rule: "T" checks the item, and any other non-empty value
            ' clears it. An empty entry uses a default that differs per flag; for this one it is
            ' unchecked.
            If iBSStr(GetItemID(VG_SATZ, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(VG_SATZ, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' L_SCHRIST only runs when the saved flag is exactly "T". An empty or other
                    ' value just clears the check mark.
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VG_SATZ, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            Else
                If iBSStr(GetItemID(VG_SATZ, "tsm_TON")) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If
            End If

            ' An empty KA_UEB entry falls back to "2". A stored value is trimmed before it is
            ' shown.
            If iBSStr(GetItemID(VG_SATZ, "KA_UEB")) = "" Then
                KA_UEB.Text = "2"
            Else
                KA_UEB.Text = iBSStr(GetItemID(VG_SATZ, "KA_UEB")).Trim
            End If

            ' Unlike most flags here, an empty tsm_PREIN entry leaves the item checked.
            If iBSStr(GetItemID(VG_SATZ, "tsm_PREIN")) = "" Then
                tsm_PREIN.Checked = True
            Else
                If iBSStr(GetItemID(VG_SATZ, "tsm_PREIN")) = "T" Then
                    tsm_PREIN.Checked = True
                Else
                    tsm_PREIN.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VG_SATZ, "tsm_STUFEN")) = "" Then
                tsm_STUFEN.Checked = False
            Else
                If iBSStr(GetItemID(VG_SATZ, "tsm_STUFEN")) = "T" Then
                    tsm_STUFEN.Checked = True
                Else
                    tsm_STUFEN.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VG_SATZ, "tsm_EIZ")) = "" Then
                tsm_EIZ.Checked = False
            Else
                If iBSStr(GetItemID(VG_SATZ, "tsm_EIZ")) = "T" Then
                    tsm_EIZ.Checked = True
                Else
                    tsm_EIZ.Checked = False
                End If
            End If


            ' An empty tsm_TT entry also defaults to checked.
            If iBSStr(GetItemID(VG_SATZ, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(VG_SATZ, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            ' A zero DRANZ_ZH is replaced by 25, the same value written into a new default row.
            dranz_zh = iBSInt(GetItemID(VG_SATZ, "DRANZ_ZH"))
            If dranz_zh = 0 Then dranz_zh = 25
            If iBSStr(GetItemID(VG_SATZ, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(VG_SATZ, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' Only "9" through "12" pick a matching item. "8", an empty entry or any other value
            ' falls through to tsm_08.
            If iBSStr(GetItemID(VG_SATZ, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf iBSStr(GetItemID(VG_SATZ, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf iBSStr(GetItemID(VG_SATZ, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf iBSStr(GetItemID(VG_SATZ, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            ' bipo_anzeige is True only for an explicit "T". A missing entry counts as False.
            If iBSStr(GetItemID(VG_SATZ, "BIPO_ANZ")) = "T" Then
                bipo_anzeige = True
            Else
                bipo_anzeige = False
            End If

            If iBSStr(GetItemID(VG_SATZ, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(VG_SATZ, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If
            ' An empty EXART_EXCEL entry leaves Excel checked, while an empty EXART_PDF entry
            ' leaves PDF unchecked. This matches the defaults of a new row.
            If iBSStr(GetItemID(VG_SATZ, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(VG_SATZ, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If
            If iBSStr(GetItemID(VG_SATZ, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(VG_SATZ, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            ' FAUTO, tsm_BIEUEB and tsm_BIEUEB_KOMPLETT test for "F" instead of "T", so any value
            ' other than "F" checks the item. An empty entry gives checked, checked and unchecked
            ' in that order.
            If iBSStr(GetItemID(VG_SATZ, "FAUTO")) = "" Then
                tsm_FAUTO.Checked = True
            Else
                If iBSStr(GetItemID(VG_SATZ, "FAUTO")) = "F" Then
                    tsm_FAUTO.Checked = False
                Else
                    tsm_FAUTO.Checked = True
                End If
            End If


            If iBSStr(GetItemID(VG_SATZ, "tsm_BIEUEB")) = "" Then
                tsm_BIEUEB.Checked = True
            Else
                If iBSStr(GetItemID(VG_SATZ, "tsm_BIEUEB")) = "F" Then
                    tsm_BIEUEB.Checked = False
                Else
                    tsm_BIEUEB.Checked = True
                End If
            End If

            If iBSStr(GetItemID(VG_SATZ, "tsm_BIEUEB_KOMPLETT")) = "" Then
                tsm_BIEUEB_KOMPLETT.Checked = False
            Else
                If iBSStr(GetItemID(VG_SATZ, "tsm_BIEUEB_KOMPLETT")) = "F" Then
                    tsm_BIEUEB_KOMPLETT.Checked = False
                Else
                    tsm_BIEUEB_KOMPLETT.Checked = True
                End If
            End If

            ' Each row-count field falls back to 25 when its stored value is zero.
            pganz_zh = iBSInt(GetItemID(VG_SATZ, "PGANZ_ZH"))
            If pganz_zh = 0 Then pganz_zh = 25

            goanz_zh = iBSInt(GetItemID(VG_SATZ, "GOANZ_ZH"))
            If goanz_zh = 0 Then goanz_zh = 25

            bianz_zh = iBSInt(GetItemID(VG_SATZ, "BIANZ_ZH"))
            If bianz_zh = 0 Then bianz_zh = 25

            sganz_zh = iBSInt(GetItemID(VG_SATZ, "SGANZ_ZH"))
            If sganz_zh = 0 Then sganz_zh = 25

            ozanz_zh = iBSInt(GetItemID(VG_SATZ, "OZANZ_ZH"))
            If ozanz_zh = 0 Then ozanz_zh = 25

            L_FONT()
            LAENGE = 0
            ' Any exception while setting a SplitterDistance, for example a value outside the
            ' range the SplitContainer accepts, is handled by the Catch below.
            Try
                ' -----SPLITTER_GES
                LAENGE = iBSInt(GetItemID(VG_SATZ, "SPLITTER_GES"))
                ' A zero SPLITTER_GES is replaced by 410. No snapping is applied to this splitter.
                If LAENGE = 0 Then LAENGE = 410
                SPLITTER_GES.SplitterDistance = LAENGE
                ' -----SPLITTER_OLI
                LAENGE = iBSInt(GetItemID(VG_SATZ, "SPLITTER_OLI"))

                If LAENGE = 0 Then LAENGE = 300

                ' Values from 296 to 304 snap to exactly 300. For example, a stored 298 becomes
                ' 300, and 295 or 305 stay as they are.
                If LAENGE > 295 And LAENGE < 305 Then
                    LAENGE = 300
                End If

                SPLITTER_OLI.SplitterDistance = LAENGE
                ' -----SPLITTER_ORE
                LAENGE = iBSInt(GetItemID(VG_SATZ, "SPLITTER_ORE"))

                ' A zero here becomes 450, but the snap window right below is 596 to 604, which
                ' pulls nearby values to 600.
                If LAENGE = 0 Then LAENGE = 450

                If LAENGE > 595 And LAENGE < 605 Then
                    LAENGE = 600
                End If

                SPLITTER_ORE.SplitterDistance = LAENGE
                ' -----SPLITTER_ULI
                LAENGE = iBSInt(GetItemID(VG_SATZ, "SPLITTER_ULI"))
                If LAENGE = 0 Then LAENGE = 300

                If LAENGE > 295 And LAENGE < 305 Then
                    LAENGE = 300
                End If

                SPLITTER_ULI.SplitterDistance = LAENGE
                ' -----SPLITTER_URE
                LAENGE = iBSInt(GetItemID(VG_SATZ, "SPLITTER_URE"))
                If LAENGE = 0 Then LAENGE = 600

                If LAENGE > 595 And LAENGE < 605 Then
                    LAENGE = 600
                End If

                SPLITTER_URE.SplitterDistance = LAENGE
                ' -----SPLITTER_TEX
                LAENGE = iBSInt(GetItemID(VG_SATZ, "SPLITTER_TEX"))
                ' A zero becomes 100. Values from 96 to 104 snap to 100.
                If LAENGE = 0 Then LAENGE = 100

                If LAENGE > 95 And LAENGE < 105 Then
                    LAENGE = 100
                End If


                SPLITTER_TEX.SplitterDistance = LAENGE
            Catch ex As Exception
                ' All six splitters are reset to fixed distances. Exit Sub then returns before the
                ' border styles, the mima_ values, the project load and the PART binding.
                SPLITTER_GES.SplitterDistance = 410
                SPLITTER_OLI.SplitterDistance = 300
                SPLITTER_ORE.SplitterDistance = 450
                SPLITTER_ULI.SplitterDistance = 300
                SPLITTER_URE.SplitterDistance = 600
                SPLITTER_TEX.SplitterDistance = 100
                Exit Sub
            End Try

            ' These three fields record the distances actually applied, after the zero defaults
            ' and snapping.
            mima_ges = SPLITTER_GES.SplitterDistance
            mima_oli = SPLITTER_OLI.SplitterDistance
            mima_ore = SPLITTER_ORE.SplitterDistance

            SPLITTER_GES.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_OLI.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_ORE.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_ULI.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_URE.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_TEX.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            ' A failure anywhere else in the settings stage is reported through GL.Fehlermeldung
            ' and ends the method, so no project is loaded.
            Dim st As New StackTrace()
            Dim Fehler As GL.Fehlermeldung
            Fehler = New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
        End Using
        Using PRO As New Odbc.OdbcCommand
        Try
            PRO.Connection = cnnPGMKAIBS
            ' The project is looked up by PR_FIRMA as an integer and PROJEKT_NR as a character
            ' value.
            PRO.CommandText = "SELECT * FROM KABPRO WHERE " &
                                                            "FIRMA = ? AND " &
                                                            "NUMMER = ?"
            PRO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            PRO.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
            PRO.CommandType = CommandType.Text
            daKABPRO.SelectCommand = PRO
            daKABPRO.Fill(dtKABPRO)
            ' When no project matches, a message is shown with text in T0 and a single "OK" button
            ' in B0. The T1 to T5 and B1 to B5 slots are left empty. L_ENDE then runs and the
            ' method returns.
            If dtKABPRO.Rows.Count = 0 Then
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
                L_ENDE()
                Exit Sub
            End If
            Dim Projektnummer As String
            Dim kubez1 As String
            Dim kubez2 As String
            Dim kubez3 As String

            Projektnummer = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            kubez1 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            kubez2 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            kubez3 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

            A_PROJEKT.Appearance.ForeColor = FARBE_WIF_V
            A_PROJEKT.Appearance.BackColor = FARBE_WIF_H
            ' Empty customer lines are dropped only from the end. For example, kubez1 "A", kubez2
            ' "" and kubez3 "C" give "nr - A -  - C", while kubez3 "" and kubez2 "" give "nr - A".
            If kubez3 <> "" Then
                A_PROJEKT.Text = Projektnummer & " - " & kubez1 & " - " & kubez2 & " - " & kubez3
            ElseIf kubez2 <> "" Then
                A_PROJEKT.Text = Projektnummer & " - " & kubez1 & " - " & kubez2
            Else
                A_PROJEKT.Text = Projektnummer & " - " & kubez1
            End If


            ' The seven OZ_*_STELLEN columns of the project row are copied into the G_OZ fields,
            ' which are not used elsewhere in this method.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception
            ' A failure while loading the project is reported and L_ENDE is called, but no Exit
            ' Sub follows. Execution goes on to KAS210_HOLE_PA and the PART binding.
            Dim st As New StackTrace()
            Dim Fehler As GL.Fehlermeldung
            Fehler = New GL.Fehlermeldung(st, ex, False, "")
            L_ENDE()
        End Try
        End Using

        ' PART is bound to dtKABPOA once KAS210_HOLE_PA has run. Items show BEZEICHNUNG, and the
        ' selected value comes from the KEY column.
        KAS210_HOLE_PA()
        PART.DataSource = dtKABPOA
        PART.ValueMember = "KEY"
        PART.DisplayMember = "BEZEICHNUNG"

    End Sub

End Class
