' Loads this form's saved per-user settings and the current project header, and applies both to
' the form's controls. L_HOLE_VG first reads the one KAVOR row for this form name and user. If
' there is none, it builds and inserts a default settings row. It then decodes the keyed string
' DRVOR with GetItemID into menu checks, checkboxes, font size, window size and position. If that
' phase throws, the error is reported and the method returns before any project data is read.
' Otherwise it reads the KABPRO row for PR_FIRMA and PROJEKT_NR, builds the title label, copies
' digit counts into the G_OZ fields and checks the project status in KASPST. It then reads the
' submission date, calls KAS210.KAS210_HOLE_PA and binds PART to dtKABPOA.
Imports GL
Imports System.Data.Odbc

Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Two independent Try blocks run in order: settings first, then project data. An Exit Sub in
    ''' the first block skips the second entirely, and a missing project closes the form before the
    ''' title, digit counts or PART binding are set.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim cmd As New OdbcCommand


        cmd.Parameters.Clear()
        Try

            cmd.Connection = cnnPGMKAIBS
            ' The row is keyed by the form's Name and the user, so each user keeps one settings
            ' row per form; if several rows match, only row 0 is read further down.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = BENUTZER
            cmd.CommandType = CommandType.Text

            ' The table is cleared before Fill so a repeated call replaces the previous result
            ' instead of appending to it.
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives its statements from daKAVOR's SelectCommand, so it must
            ' be created after the SelectCommand is assigned above; passing True makes the
            ' generated parameters use column names.
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            '--------------------------------
            Dim Drvor As String = ""
            ' On a user's first visit no row exists, so a default DRVOR string is built, added as
            ' a new row and written at once by daKAVOR.Update, which issues an INSERT for the
            ' Added row. Keys not set here, such as CB_NOTIZ or AUSGABE, read back as empty below
            ' and take their empty-value branches.
            If dtKAVOR.Rows.Count = 0 Then
                Dim dRow As DataRow
                dRow = dtKAVOR.NewRow


                ' Each default is read back below through GetItemID under the same key, so a key's
                ' spelling must match in both places or the default is silently ignored.
                PutItemID(Drvor, "tsb_KA", "")
                PutItemID(Drvor, "tsm_KOM", "F")
                PutItemID(Drvor, "tsm_DAT", "F")
                PutItemID(Drvor, "tsm_VAWE", "F")
                PutItemID(Drvor, "TLB", "U")
                PutItemID(Drvor, "GRAD", "8")
                PutItemID(Drvor, "DRANZ_ZH", "25")
                PutItemID(Drvor, "SCHWARZ_WEISS", "F")
                PutItemID(Drvor, "UKA", "F")
                PutItemID(Drvor, "FIKTIV", "F")
                PutItemID(Drvor, "EP_NULL", "F")
                PutItemID(Drvor, "PDF_QUER", "F")
                PutItemID(Drvor, "EXART_EXCEL", "T")
                PutItemID(Drvor, "EXART_PDF", "F")
                PutItemID(Drvor, "TL_ANZ", "T")
                PutItemID(Drvor, "ZG_AUS", "A")
                PutItemID(Drvor, "MERKER_MAX", "T")

                dRow.Item("DRVOR") = Drvor
                dRow.Item("PROGRAMM") = Me.Name
                dRow.Item("BENUTZER") = BENUTZER
                dtKAVOR.Rows.Add(dRow)
                daKAVOR.Update(dtKAVOR)
            Else

                ' An existing row is used as stored; its DRVOR string supplies every value decoded
                ' below.
                Drvor = dtKAVOR.Rows(0).Item("DRVOR")

            End If

            '-----------------------------


            tsb_KA.Text = iBSStr(GetItemID(Drvor, "tsb_KA"))
            '---------------------------------------------------------------------
            If iBSStr(GetItemID(Drvor, "TLB")) = "" Then
                ' TLB maps to one of six menu items: 40, 30, 20 and 10 select their own item, and
                ' empty or U select tsm_TLB_U. Any other value selects tsm_TLB_0; for example, a
                ' stored 15 checks tsm_TLB_0.
                tsm_TLB_U.Checked = True
            Else

                If iBSStr(GetItemID(Drvor, "TLB")) = "40" Then
                    tsm_TLB_40.Checked = True
                ElseIf iBSStr(GetItemID(Drvor, "TLB")) = "30" Then
                    tsm_TLB_30.Checked = True
                ElseIf iBSStr(GetItemID(Drvor, "TLB")) = "20" Then
                    tsm_TLB_20.Checked = True
                ElseIf iBSStr(GetItemID(Drvor, "TLB")) = "10" Then
                    tsm_TLB_10.Checked = True
                ElseIf iBSStr(GetItemID(Drvor, "TLB")) = "U" Then

                    tsm_TLB_U.Checked = True
                Else
                    tsm_TLB_0.Checked = True
                End If

            End If
            ' A zero result is replaced by 25, the same value the default row stores, so the form
            ' never starts with a zero row height setting.
            dranz_zh = iBSInt(GetItemID(Drvor, "DRANZ_ZH"))
            If dranz_zh = 0 Then dranz_zh = 25
            DD_DRU.Text = iBSStr(GetItemID(Drvor, "DD_DRU"))
            ' Most flags below follow one pattern: the value T checks the item, while empty or any
            ' other value unchecks it. Items that default to checked or map several values are
            ' commented where they occur.
            If iBSStr(GetItemID(Drvor, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(Drvor, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' L_SCHRIST runs only when the stored flag is T, and it runs right after the
                    ' item is checked; an unchecked flag triggers no call.
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "CB_NOTIZ")) = "" Then
                CB_NOTIZ.Checked = False
            Else
                If iBSStr(GetItemID(Drvor, "CB_NOTIZ")) = "T" Then
                    CB_NOTIZ.Checked = True
                Else
                    CB_NOTIZ.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "CB_EFB1A")) = "" Then
                CB_EFB1A.Checked = False
            Else
                If iBSStr(GetItemID(Drvor, "CB_EFB1A")) = "T" Then
                    CB_EFB1A.Checked = True
                Else
                    CB_EFB1A.Checked = False
                End If

            End If

            ' AUSGABE is trimmed before comparing, unlike the flags. Empty or P checks CB_PDF, V
            ' checks CB_VOR, and any other value checks CB_DRD. Only the chosen box is set, and
            ' the other two keep whatever state they already had.
            If iBSStr(GetItemID(Drvor, "AUSGABE")).Trim = "" Then
                CB_PDF.Checked = True
            Else
                If iBSStr(GetItemID(Drvor, "AUSGABE")).Trim = "P" Then
                    CB_PDF.Checked = True
                ElseIf iBSStr(GetItemID(Drvor, "AUSGABE")).Trim = "V" Then
                    CB_VOR.Checked = True
                Else
                    CB_DRD.Checked = True
                End If

            End If

            If iBSStr(GetItemID(Drvor, "tsm_KOM")) = "" Then
                tsm_KOM.Checked = False
            Else
                If iBSStr(GetItemID(Drvor, "tsm_KOM")) = "T" Then
                    tsm_KOM.Checked = True
                Else
                    tsm_KOM.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "tsm_KECK")) = "" Then
                tsm_KECK.Checked = False
            Else
                If iBSStr(GetItemID(Drvor, "tsm_KECK")) = "T" Then
                    tsm_KECK.Checked = True
                Else
                    tsm_KECK.Checked = False
                End If

            End If



            ' tsm_KA0 defaults to checked when the key is absent, unlike most flags; only an
            ' explicit value other than T unchecks it.
            If iBSStr(GetItemID(Drvor, "tsm_KA0")) = "" Then
                tsm_KA0.Checked = True
            Else

                If iBSStr(GetItemID(Drvor, "tsm_KA0")) = "T" Then
                    tsm_KA0.Checked = True
                Else
                    tsm_KA0.Checked = False
                End If

            End If


            If iBSStr(GetItemID(Drvor, "tsm_EKT_ML")) = "" Then
                tsm_EKT_ML.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "tsm_EKT_ML")) = "T" Then
                    tsm_EKT_ML.Checked = True
                Else
                    tsm_EKT_ML.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "tsm_EKT_ZFA")) = "" Then
                tsm_EKT_ZFA.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "tsm_EKT_ZFA")) = "T" Then
                    tsm_EKT_ZFA.Checked = True
                Else
                    tsm_EKT_ZFA.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "tsm_DAT")) = "" Then
                tsm_DAT.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "tsm_DAT")) = "T" Then
                    tsm_DAT.Checked = True
                Else
                    tsm_DAT.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "tsm_ZG_ENDE")) = "" Then
                tsm_ZG_ENDE.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "tsm_ZG_ENDE")) = "T" Then
                    tsm_ZG_ENDE.Checked = True
                Else
                    tsm_ZG_ENDE.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "tsm_VAWE")) = "" Then
                tsm_VAWE.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "tsm_VAWE")) = "T" Then
                    tsm_VAWE.Checked = True
                Else
                    tsm_VAWE.Checked = False
                End If

            End If

            ' From here on several keys differ from their control names: EKTBEZ drives tsm_EKTBEZ,
            ' KOF drives tsm_KOF, and FORMEL drives tsm_FORMEL. Renaming a control therefore does
            ' not rename the stored key.
            If iBSStr(GetItemID(Drvor, "EKTBEZ")) = "" Then
                tsm_EKTBEZ.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "EKTBEZ")) = "T" Then
                    tsm_EKTBEZ.Checked = True
                Else
                    tsm_EKTBEZ.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "KOF")) = "" Then
                tsm_KOF.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "KOF")) = "T" Then
                    tsm_KOF.Checked = True
                Else
                    tsm_KOF.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "tsm_ZEP")) = "" Then
                tsm_ZEP.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "tsm_ZEP")) = "T" Then
                    tsm_ZEP.Checked = True
                Else
                    tsm_ZEP.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "FORMEL")) = "" Then
                tsm_FORMEL.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "FORMEL")) = "T" Then
                    tsm_FORMEL.Checked = True
                Else
                    tsm_FORMEL.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "FIKTIV")) = "" Then
                tsm_FIKTIV.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "FIKTIV")) = "T" Then
                    tsm_FIKTIV.Checked = True
                Else
                    tsm_FIKTIV.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "EP_NULL")) = "" Then
                tsm_EP_NULL.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "EP_NULL")) = "T" Then
                    tsm_EP_NULL.Checked = True
                Else
                    tsm_EP_NULL.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "EKT_NULL")) = "" Then
                tsm_EKT_NULL.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "EKT_NULL")) = "T" Then
                    tsm_EKT_NULL.Checked = True
                Else
                    tsm_EKT_NULL.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "UKA")) = "" Then
                tsm_UKA.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "UKA")) = "T" Then
                    tsm_UKA.Checked = True
                Else
                    tsm_UKA.Checked = False
                End If

            End If


            If iBSStr(GetItemID(Drvor, "tsm_KFAKTOR")) = "" Then
                tsm_KFAKTOR.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "tsm_KFAKTOR")) = "T" Then
                    tsm_KFAKTOR.Checked = True
                Else
                    tsm_KFAKTOR.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "tsm_ZFAKTOR")) = "" Then
                tsm_ZFAKTOR.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "tsm_ZFAKTOR")) = "T" Then
                    tsm_ZFAKTOR.Checked = True
                Else
                    tsm_ZFAKTOR.Checked = False
                End If

            End If

            ' EXART_EXCEL counts as checked when empty, which matches the T stored by the default
            ' row.
            If iBSStr(GetItemID(Drvor, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else

                If iBSStr(GetItemID(Drvor, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If

            End If

            ' GRAD values 9, 10, 11 and 12 select their own item; anything else, including the
            ' default 8, empty or an unexpected value like 14, selects tsm_08.
            If iBSStr(GetItemID(Drvor, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf iBSStr(GetItemID(Drvor, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf iBSStr(GetItemID(Drvor, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf iBSStr(GetItemID(Drvor, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            If iBSStr(GetItemID(Drvor, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If

            End If


            If iBSStr(GetItemID(Drvor, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If

            End If

            ' TL_ANZ has three outcomes. Empty checks both tsm_EKTANZ and tsm_TLANZ, T checks only
            ' tsm_TLANZ, and any other value checks only tsm_EKTANZ. The item not named is never
            ' explicitly unchecked.
            If iBSStr(GetItemID(Drvor, "TL_ANZ")) = "" Then
                tsm_EKTANZ.Checked = True
                tsm_TLANZ.Checked = True
            Else

                If iBSStr(GetItemID(Drvor, "TL_ANZ")) = "T" Then

                    tsm_TLANZ.Checked = True
                Else
                    tsm_EKTANZ.Checked = True
                End If

            End If

            If iBSStr(GetItemID(Drvor, "TL_ANZ_OSNR")) = "" Then
                tsm_TLANZ_OSNR.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "TL_ANZ_OSNR")) = "T" Then
                    tsm_TLANZ_OSNR.Checked = True
                Else
                    tsm_TLANZ_OSNR.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "tsm_EKTANZ_OTLNR")) = "" Then
                tsm_EKTANZ_OTLNR.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "tsm_EKTANZ_OTLNR")) = "T" Then
                    tsm_EKTANZ_OTLNR.Checked = True
                Else
                    tsm_EKTANZ_OTLNR.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "tsm_EKTANZ_OEKNR")) = "" Then
                tsm_EKTANZ_OEKNR.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "tsm_EKTANZ_OEKNR")) = "T" Then
                    tsm_EKTANZ_OEKNR.Checked = True
                Else
                    tsm_EKTANZ_OEKNR.Checked = False
                End If

            End If

            ' ZG_AUS maps empty to tsm_ZG_A and O, A, S, P to their own items; any other value
            ' checks none of the four.
            If iBSStr(GetItemID(Drvor, "ZG_AUS")) = "" Then
                tsm_ZG_A.Checked = True
            Else
                If iBSStr(GetItemID(Drvor, "ZG_AUS")) = "O" Then
                    tsm_ZG_O.Checked = True
                ElseIf iBSStr(GetItemID(Drvor, "ZG_AUS")) = "A" Then
                    tsm_ZG_A.Checked = True
                ElseIf iBSStr(GetItemID(Drvor, "ZG_AUS")) = "S" Then
                    tsm_ZG_S.Checked = True
                ElseIf iBSStr(GetItemID(Drvor, "ZG_AUS")) = "P" Then
                    tsm_ZG_P.Checked = True
                End If
            End If

            '------------------------------
            If iBSStr(GetItemID(Drvor, "MERKER_MAX")) = "T" Then
                ' With MERKER_MAX = T the window is maximized, and x_pos and y_pos are not read,
                ' so the monitor check below uses whatever values those fields already held.
                Me.WindowState = FormWindowState.Maximized
            Else
                ' 1280 by 1024 is the fallback size, used when a stored dimension is below 200 or
                ' reading it throws. For example, ME_X = 150 and ME_Y = 900 give a 1280 by 900
                ' window.
                Dim Maxhor As Integer = 1280
                Dim MaxVert As Integer = 1024

                Try
                    Maxhor = iBSInt(GetItemID(Drvor, "ME_X"))
                    MaxVert = iBSInt(GetItemID(Drvor, "ME_Y"))

                    If Maxhor < 200 Then Maxhor = 1280
                    If MaxVert < 200 Then MaxVert = 1024
                Catch ex As Exception
                    Maxhor = 1280
                    MaxVert = 1024
                End Try


                ' These reads sit outside the inner Try, so a failure here reaches the outer Catch
                ' and ends the method before the project is loaded.
                x_pos = iBSInt(GetItemID(Drvor, "X_POS"))
                y_pos = iBSInt(GetItemID(Drvor, "Y_POS"))

                ' SetDesktopBounds places the window in desktop working-area coordinates using the
                ' stored position and the size chosen above.
                Me.SetDesktopBounds(x_pos, y_pos, Maxhor, MaxVert)

            End If

            '-----------------------
            If iBSStr(GetItemID(Drvor, "MERKER_MAX")) = "" Then

                ' An empty MERKER_MAX maximizes as well, after the bounds were already set in the
                ' Else branch; rows created by the default block store T and never reach this
                ' case.
                Me.WindowState = FormWindowState.Maximized
            End If

            '------monitore optimieren--------- 07.02.2022
            Dim myMonitor As Screen() = Screen.AllScreens
            ' x_ok and y_ok are always set together, so either one alone decides whether the
            ' position is reset.
            Dim x_ok, y_ok As Boolean
            Dim Monitors As String
            Dim Breite, Hoehe As Integer
            x_ok = False
            y_ok = False

            Monitors = ""
            ' The position is kept when it lies within the right and bottom edge of any screen;
            ' the first such screen stops the loop.
            For Each myScreen As Screen In myMonitor
                Monitors &= myScreen.DeviceName
                Breite = myScreen.Bounds.Width
                Hoehe = myScreen.Bounds.Height

                ' The test only checks the right and bottom edges. For example, x_pos = 3000 on a
                ' single 1920-pixel-wide screen fails the test and triggers the reset, while x_pos
                ' = 1000 passes.
                If x_pos <= myScreen.Bounds.Right AndAlso y_pos <= myScreen.Bounds.Bottom Then
                    x_ok = True
                    y_ok = True
                    Exit For
                End If

            Next

            If x_ok = False Or y_ok = False Then
                'Screen zurücksetzen
                StartMerker = False
                ' StartMerker is False only while the simulated click runs and is set back to True
                ' afterwards; PerformClick raises tsm_NORM's Click handler synchronously, so that
                ' handler sees StartMerker = False.
                tsm_NORM.PerformClick()
                StartMerker = True
            End If


            Try

                ' Any failure reading the grid's active row height, for example when DRANZ has no
                ' active row, is swallowed, and loading continues.
                PutItemID(Drvor, "DRANZ_ZH", iBSInt(DRANZ.ActiveRow.Height))
            Catch ex As Exception

            End Try
            '-----------------------------------------
            SPLITTER_HOR.SplitterDistance = SPLITTER_HOR.Width / 2
            ' The line above assigns a Double from / to an Integer property, and VB rounds half to
            ' even. For example, a width of 1001 gives 500.5, which becomes 500.
            SPLITTER_HOR.BorderStyle = BorderStyle.FixedSingle

            If iBSStr(GetItemID(Drvor, "CB_PROSUM_NS")) = "" Then
                CB_PROSUM_NS.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "CB_PROSUM_NS")) = "T" Then
                    CB_PROSUM_NS.Checked = True
                Else
                    CB_PROSUM_NS.Checked = False
                End If

            End If

            If iBSStr(GetItemID(Drvor, "CB_PZ0")) = "" Then
                CB_PZ0.Checked = False
            Else

                If iBSStr(GetItemID(Drvor, "CB_PZ0")) = "T" Then
                    CB_PZ0.Checked = True
                Else
                    CB_PZ0.Checked = False
                End If

            End If


        Catch ex As Exception
            ' Errors are reported by constructing GL.Fehlermeldung with the current stack trace
            ' and the exception. Exit Sub then skips the whole project phase, while Finally still
            ' disposes cmd.
            Dim st As System.Diagnostics.StackTrace
            st = New System.Diagnostics.StackTrace
            Dim fm As GL.Fehlermeldung
            fm = New GL.Fehlermeldung(st, ex)
            Exit Sub

        Finally
            If IsNothing(cmd) = False Then
                cmd.Dispose()
            End If

        End Try


        ' The project phase uses its own command so its Finally disposes only this one; PR_FIRMA
        ' is sent as an integer and PROJEKT_NR as a character value.
        Dim KABPRO As New OdbcCommand

        Try

            KABPRO.Connection = cnnPGMKAIBS
            KABPRO.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            KABPRO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            KABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
            KABPRO.CommandType = CommandType.Text

            ' The adapter fills dtKABPRO and the code then reads only row 0; every later field
            ' read assumes at least one row, which the check below guarantees.
            daKABPRO.SelectCommand = KABPRO
            daKABPRO.Fill(dtKABPRO)


            ' When no project matches, a message is built as a keyed ASKText string with text
            ' lines T0 to T5 and buttons B0 to B5. Only T0 and B0 ("OK") are filled, and ASK shows
            ' it. The message names the PROJEKT column of dtKAUSER's first row, not PROJEKT_NR.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                Dim PU1 As String = "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!"

                PutItemID(ASKText, "T0", PU1)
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
                ' The form is closed and the method returns, so no title, digit counts or PART
                ' binding are set; the Finally block still disposes KABPRO.
                Me.Close()
                Exit Sub

            End If

            '-------------------Projekt Überschrift-----------------
            Dim KANUMMER, KUBEZ1, KUBEZ2, KUBEZ3 As String

            ' All four header parts are trimmed so that a value of spaces counts as empty in the
            ' title choice below.
            KANUMMER = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
            KUBEZ1 = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            KUBEZ2 = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
            KUBEZ3 = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim

            A_PROJEKT.Appearance.ForeColor = FARBE_WIF_V

            A_PROJEKT.Appearance.BackColor = FARBE_WIF_H

            ' Whether the title gets trailing parts depends on KUBEZ3 and KUBEZ2 alone. A number
            ' of 4711 with KUBEZ1 Bau and the others empty gives "4711 - Bau". KUBEZ3 set with
            ' KUBEZ2 empty still prints all four, leaving an empty segment between two dashes.
            If KUBEZ3 <> "" Then
                A_PROJEKT.Text = KANUMMER & " - " & KUBEZ1 & " - " & KUBEZ2 & " - " & KUBEZ3
            ElseIf KUBEZ2 <> "" Then
                A_PROJEKT.Text = KANUMMER & " - " & KUBEZ1 & " - " & KUBEZ2
            Else
                A_PROJEKT.Text = KANUMMER & " - " & KUBEZ1
            End If

            '-------------------------------------------

            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            ' Together with the line above, the seven stored digit counts of the project row are
            ' copied as integers into the G_OZ fields for later use by the form.
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

            ' The status lookup runs only for a non-blank project status, and it filters KASPST by
            ' ST_FIRMA rather than PR_FIRMA.
            If iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim <> "" Then
                '--------- kasPST Status holen ----- Prüfung auf geschützte Zuschlagsdatein 15.10.2021
                Dim CMD4 As New OdbcCommand
                Try
                    CMD4.Parameters.Clear()
                    CMD4.Connection = cnnPGMKAIBS
                    CMD4.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                    CMD4.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
                    CMD4.Parameters.Add("STATUS", OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim
                    CMD4.CommandType = CommandType.Text

                    daKASPST.SelectCommand = CMD4
                    ' A new DataTable is created before each Fill so no rows from an earlier
                    ' lookup remain.
                    dtKASPST = New DataTable
                    daKASPST.Fill(dtKASPST)

                    If dtKASPST.Rows.Count > 0 Then
                        ' An ARCHIV value of T only shows a notice; loading continues and the form
                        ' stays open.
                        If iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then
                            ASKText = ""
                            Dim PU1 As String = "Die Zuschläge und Kosten dieses Projektes sind geschützt [-->Projektstatus]!"
                            PutItemID(ASKText, "T0", PU1)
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


                        End If
                    End If
                Catch ex As Exception
                    ' A failure in the status lookup is reported and ends the method; the outer
                    ' Finally still disposes KABPRO, and neither KAS210.KAS210_HOLE_PA nor the
                    ' PART binding runs.
                    Dim st As System.Diagnostics.StackTrace
                    st = New System.Diagnostics.StackTrace
                    Dim fm As GL.Fehlermeldung
                    fm = New GL.Fehlermeldung(st, ex)
                    Exit Sub
                End Try
            End If

            Try
                ' Any exception while converting SUBMISSION sets sub_date to Nothing, so a missing
                ' or malformed date does not stop the form from loading.
                sub_date = iBSDate(dtKABPRO.Rows(0)("SUBMISSION"))
            Catch ex As Exception
                sub_date = Nothing
            End Try


        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace
            st = New System.Diagnostics.StackTrace
            Dim fm As GL.Fehlermeldung
            fm = New GL.Fehlermeldung(st, ex)
            ' The form is closed here without Exit Sub, so after Finally disposes KABPRO,
            ' execution still continues to the KAS210 call and the PART binding below.
            Me.Close()
        Finally
            If IsNothing(KABPRO) = False Then KABPRO.Dispose()
        End Try

        ' This runs after a successful project load and also after the outer Catch above. PART is
        ' then bound to dtKABPOA using column KEY as the value and BEZEICHNUNG as the displayed
        ' text, so both columns must exist in that table.
        KAS210.KAS210_HOLE_PA()
        PART.DataSource = dtKABPOA
        PART.ValueMember = "KEY"
        PART.DisplayMember = "BEZEICHNUNG"

    End Sub



End Class
