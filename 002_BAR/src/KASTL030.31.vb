' Loads this form's saved per-user settings and the user's catalogue assignment, then applies them
' to the grids, menu items, window, splitters and colours. The settings live as one keyed string
' in the DRVOR column of a KAVOR row for this program and user; PutItemID writes keys into it and
' GetItemID reads them back. If no row exists, one with defaults is inserted first. KAUSER then
' supplies the user's catalogue numbers, which are resolved through KASKAT into the lka_* and uk_*
' fields. Any failed step ends the method early, so the later steps, down to the colours, run only
' after the earlier ones succeed.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports GL

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_HOLE_VG()

        '**** Grid Grundwerte ****
        TLANZ.iBSFirma = AppVar.FIRMA
        ' All six result grids get the same company, user, connection and "STANDARD" layout name;
        ' the form name acts as the program key, as it does in the KAVOR and KAUSER queries below.
        TLANZ.iBSProgramm = Me.Name
        TLANZ.iBSBenutzer = AppVar.BENUTZER
        TLANZ.iBSLayoutName = "STANDARD"
        TLANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        TLANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        EKANZ.iBSFirma = AppVar.FIRMA
        EKANZ.iBSProgramm = Me.Name
        EKANZ.iBSBenutzer = AppVar.BENUTZER
        EKANZ.iBSLayoutName = "STANDARD"
        EKANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        EKANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        MAANZ.iBSFirma = AppVar.FIRMA
        MAANZ.iBSProgramm = Me.Name
        MAANZ.iBSBenutzer = AppVar.BENUTZER
        MAANZ.iBSLayoutName = "STANDARD"
        MAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        MAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        LOANZ.iBSFirma = AppVar.FIRMA
        LOANZ.iBSProgramm = Me.Name
        LOANZ.iBSBenutzer = AppVar.BENUTZER
        LOANZ.iBSLayoutName = "STANDARD"
        LOANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        LOANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        GEANZ.iBSFirma = AppVar.FIRMA
        GEANZ.iBSProgramm = Me.Name
        GEANZ.iBSBenutzer = AppVar.BENUTZER
        GEANZ.iBSLayoutName = "STANDARD"
        GEANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        GEANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Me.Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


        '**** Vorgabewert einlesen ****
        Dim cmdOdbc As New OdbcCommand
        ' A failure anywhere in this block is reported through Fehlermeldung and ends the method,
        ' so KAUSER, the catalogue lookup and the colours are then skipped.
        Try
            cmdOdbc.Parameters.Clear()
            cmdOdbc.Connection = cnnPGMKAIBS
            cmdOdbc.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdOdbc.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdOdbc.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmdOdbc.CommandType = CommandType.Text

            ' The select command must be set before the command builder is created, because
            ' OdbcCommandBuilder derives the insert, update and delete statements from daKAVOR's
            ' SelectCommand.
            daKAVOR.SelectCommand = cmdOdbc

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim objCommBldKAVOR As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            ' Passing True makes the generated parameters use column names; these commands let
            ' daKAVOR.Update below store a newly added settings row.
            daKAVOR.InsertCommand = objCommBldKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = objCommBldKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = objCommBldKAVOR.GetDeleteCommand(True)


            Dim DRVOR As String = ""
            ' The row count returned by this Fill decides the branch: zero means no settings row
            ' exists yet for this program and user, so defaults are created and saved.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                '** kein Vorgabewert vorhanden **
                Dim NDRow As DataRow
                NDRow = dtKAVOR.NewRow

                'tsm_SCHRIST, tsm_TON, tsm_BATCH, TT, PDF/P, LV, PV, D , Vorschau, 1 Page Per Sheet

                PutItemID(DRVOR, "tsm_TT", "T")
                ' Every value is stored as a string, and flags use "T" or "F"; the reading code
                ' below treats anything other than "T" as off.
                PutItemID(DRVOR, "GRAD", "8")
                PutItemID(DRVOR, "TLANZ_ZH", "25")  'Trefferliste immer 25 Zeilen laden, weggelassen am 18.11.2009
                PutItemID(DRVOR, "PDF_QUER", "F")
                PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                PutItemID(DRVOR, "EXART_EXCEL", "T")
                PutItemID(DRVOR, "EXART_PDF", "F")
                PutItemID(DRVOR, "SPLITTER_VER", "400")
                PutItemID(DRVOR, "SPLITTER_LIH", "400")
                PutItemID(DRVOR, "SPLITTER_HRE", "160")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "1230")    'wegen Einbeziehung Liefertermine und Summenfelder
                PutItemID(DRVOR, "ME_Y", "750")
                PutItemID(DRVOR, "MERKER_MAX", "T")
                ' The new row holds only DRVOR, PROGRAMM and BENUTZER; daKAVOR.Update sends it
                ' through the generated insert command, so later calls find it.
                NDRow.Item("DRVOR") = DRVOR
                NDRow.Item("PROGRAMM") = Me.Name
                NDRow.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(NDRow)
                daKAVOR.Update(dtKAVOR)

            Else
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ' A "T" in MERKER_MAX maximizes the window and skips both the saved size and the saved
            ' position.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                '** Me.Size Überprüfen und ev. korrigieren
                Dim MX, MY As Integer
                MX = 1230
                MY = 750
                Try
                    MX = iBSInt(GetItemID(DRVOR, "ME_X"))
                    MY = iBSInt(GetItemID(DRVOR, "ME_Y"))
                    ' A stored width or height below 200 counts as unusable and is replaced by the
                    ' default. For example ME_X "150" with ME_Y "900" gives a 1230 by 900 window.
                    ' A value that cannot be converted falls to the Catch and resets both to 1230
                    ' by 750.
                    If MX < 200 Then
                        MX = 1230
                        If MX = 1280 Then
                            MX = 1230
                        End If
                    End If
                    If MY < 200 Then
                        MY = 750
                    End If
                Catch ex As Exception
                    MX = 1230
                    MY = 750
                End Try

                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))
                ' X_POS 0 is the "no saved position" case from the defaults and centres the form.
                ' Any other value places the window at the saved corner with the checked size.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, MX, MY)
                End If
            End If

            ' ----- Korrektur X und Y -- bei Fehleingabe in KAVOR -----
            Dim screens() As Screen
            screens = Screen.AllScreens

            Dim PosOK As Boolean
            Dim xScreen, yScreen As Integer
            Dim DeviceNameTxt As String
            PosOK = False
            DeviceNameTxt = ""
            ' Each screen is checked against its right and bottom edge, including its offset; a
            ' saved position within these edges of any one screen marks the position as good and
            ' stops the loop.
            For Each scrn As Screen In screens
                ' Example: with one screen whose bounds end at Right 1920 and Bottom 1080, a saved
                ' X_POS of 2500 fails the test on every screen, so PosOK stays False.
                DeviceNameTxt = DeviceNameTxt & scrn.DeviceName
                xScreen = scrn.Bounds.Right
                yScreen = scrn.Bounds.Bottom
                If X_POS <= xScreen AndAlso Y_POS <= yScreen Then PosOK = True : Exit For
            Next
            If PosOK = False Then
                ' StartMerker is False only while tsm_NORM's click runs and is set back to True
                ' afterwards, so that handler can tell this reset apart from a click by the user.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' The saved LNR value becomes the preset number in the header field, trimmed of
            ' padding.
            H_NUMMER.Value = iBSStr(GetItemID(DRVOR, "LNR")).Trim

            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                ' Only "T" turns a flag on; an empty, missing or other value leaves it off.
                ' Turning tsm_SCHRIST on also runs L_SCHRIST at once, which the other flags do
                ' not.
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TON")) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_BATCH")) = "" Then
                tsm_BATCH.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_BATCH")) = "T" Then
                    tsm_BATCH.Checked = True
                Else
                    tsm_BATCH.Checked = False
                End If
            End If

            ' A TLANZ_ZH value that converts to 0 falls back to 25 rows for the result list.
            tlanz_zh = iBSInt(GetItemID(DRVOR, "TLANZ_ZH"))
            If tlanz_zh = 0 Then
                tlanz_zh = 25
            End If

            ' Unlike most flags, tsm_TT and tsm_EXART_EXCEL are checked when their key is empty;
            ' only an explicit value other than "T" turns them off.
            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' Only "9" to "12" select their own size item. "8", an empty value or any other value
            ' checks tsm_08. Only one item is set to checked here, and none is cleared.
            If iBSStr(GetItemID(DRVOR, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf iBSStr(GetItemID(DRVOR, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf iBSStr(GetItemID(DRVOR, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf iBSStr(GetItemID(DRVOR, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            If iBSStr(GetItemID(DRVOR, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_PV")) = "" Then
                tsm_PV.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_PV")) = "T" Then
                    tsm_PV.Checked = True
                Else
                    tsm_PV.Checked = False
                End If
            End If

            ' AUSGABE chooses the output target: empty or "P" checks CB_PDF, "V" checks CB_VOR,
            ' and any other letter checks CB_DRD.
            If iBSStr(GetItemID(DRVOR, "AUSGABE")).Trim = "" Then
                CB_PDF.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "AUSGABE")).Trim = "P" Then
                    CB_PDF.Checked = True
                ElseIf iBSStr(GetItemID(DRVOR, "AUSGABE")).Trim = "V" Then
                    CB_VOR.Checked = True
                Else
                    CB_DRD.Checked = True
                End If
            End If

            Dim SPLITTER As Integer = 0
            ' A stored 0 falls back to the default for that splitter. If any conversion or
            ' SplitterDistance assignment throws, for example because the distance does not fit
            ' the control's current size, the Catch sets all three splitters to their defaults,
            ' including ones already set.
            Try
                SPLITTER = iBSInt(GetItemID(DRVOR, "SPLITTER_VER"))
                If SPLITTER = 0 Then
                    SPLITTER = 400
                End If
                SPLITTER_VER.SplitterDistance = SPLITTER
                SPLITTER = iBSInt(GetItemID(DRVOR, "SPLITTER_LIH"))
                If SPLITTER = 0 Then
                    SPLITTER = 400
                End If
                SPLITTER_LIH.SplitterDistance = SPLITTER
                SPLITTER = iBSInt(GetItemID(DRVOR, "SPLITTER_HRE"))
                If SPLITTER = 0 Then
                    SPLITTER = 160
                End If
                SPLITTER_HRE.SplitterDistance = SPLITTER
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 400
                SPLITTER_LIH.SplitterDistance = 400
                SPLITTER_HRE.SplitterDistance = 160
            End Try
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_LIH.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HRE.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            Dim fehler As Fehlermeldung
            fehler = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Disposing in Finally also covers the early Exit Sub in the Catch.
            If cmdOdbc IsNot Nothing Then
                cmdOdbc.Dispose()
            End If
        End Try


        '** tatsächlicher Katalog aus KAUSER **
        Dim cmdOdbcKAUSER As New OdbcCommand
        Try
            cmdOdbcKAUSER.Connection = cnnPGMKAIBS
            cmdOdbcKAUSER.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
            cmdOdbcKAUSER.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdOdbcKAUSER.CommandType = CommandType.Text

            daKAUSER.SelectCommand = cmdOdbcKAUSER
            ' dtKAUSER is a new table on each call, so rows from an earlier load never mix into
            ' it. Only the first row is used below.
            dtKAUSER = New DataTable
            dtKAUSER.Clear()
            daKAUSER.Fill(dtKAUSER)

        Catch ex As Exception
            Dim fehler As Fehlermeldung
            fehler = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmdOdbcKAUSER IsNot Nothing Then
                cmdOdbcKAUSER.Dispose()
            End If
        End Try

        Try
            ' The lka_* values are cleared first, so they stay empty when the user has no LKA
            ' entry, the catalogue is not found, or the lookup fails. With no KAUSER row, Rows(0)
            ' throws and the outer empty Catch leaves them empty.
            lka_tl = ""
            lka_ma = ""
            lka_ge = ""
            lka_lo = ""
            If iBSStr(dtKAUSER.Rows(0).Item("LKA")).Trim <> "" Then
                Dim cmdOdbcLKAKAT As New OdbcCommand
                Try
                    cmdOdbcLKAKAT.Connection = cnnPGMKAIBS
                    cmdOdbcLKAKAT.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
                    ' KASKAT is keyed by KT_FIRMA and a catalogue number; here the number is the
                    ' user's LKA value rather than KATALOG.
                    cmdOdbcLKAKAT.Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
                    cmdOdbcLKAKAT.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(dtKAUSER.Rows(0).Item("LKA")).Trim
                    cmdOdbcLKAKAT.CommandType = CommandType.Text
                    daKASKAT.SelectCommand = cmdOdbcLKAKAT
                    dtKASKAT = New DataTable
                    dtKASKAT.Clear()
                    daKASKAT.Fill(dtKASKAT)
                    ' Errors in this lookup are ignored on purpose by the empty Catch, so a
                    ' missing LKA catalogue never stops the form from loading.
                    If dtKASKAT.Rows.Count > 0 Then
                        lka_tl = iBSStr(dtKASKAT.Rows(0).Item("UK_TL")).Trim
                        lka_ma = iBSStr(dtKASKAT.Rows(0).Item("UK_MA")).Trim
                        lka_ge = iBSStr(dtKASKAT.Rows(0).Item("UK_GE")).Trim
                        lka_lo = iBSStr(dtKASKAT.Rows(0).Item("UK_LO")).Trim
                    End If
                Catch ex As Exception
                Finally
                    If cmdOdbcLKAKAT IsNot Nothing Then
                        cmdOdbcLKAKAT.Dispose()
                    End If
                End Try
            End If
        Catch ex As Exception
        End Try


        '----- dann auswerten -----
        Dim KAT As String = ""
        If dtKAUSER.Rows.Count > 0 Then KAT = iBSStr(dtKAUSER.Rows(0).Item("KATALOG")).Trim
        ' An empty KATALOG falls back to catalogue "1". A user with no KAUSER row is treated as
        ' having an empty KATALOG.
        If KAT = "" Then KAT = "1"

        Dim cmdOdbcKASKAT As New OdbcCommand
        Try
            cmdOdbcKASKAT.Connection = cnnPGMKAIBS
            cmdOdbcKASKAT.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
            cmdOdbcKASKAT.Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
            cmdOdbcKASKAT.Parameters.Add("NUMMER", OdbcType.Char).Value = KAT
            cmdOdbcKASKAT.CommandType = CommandType.Text
            daKASKAT.SelectCommand = cmdOdbcKASKAT
            ' dtKASKAT is replaced here, so the table filled by the LKA lookup is discarded; only
            ' the copied lka_* strings remain from it.
            dtKASKAT = New DataTable
            dtKASKAT.Clear()
            daKASKAT.Fill(dtKASKAT)

            ' An unknown catalogue number shows a one-button message through ASK and then ends the
            ' method, so uk_* are not updated and the colours below are not applied.
            If dtKASKAT.Rows.Count = 0 Then
                ASKText = ""
                ' ASKText is built as keyed entries: T0 to T5 hold text lines and B0 to B5 button
                ' captions, with only T0 and B0 filled here.
                PutItemID(ASKText, "T0", "Der Katalog '" & KAT & "' ist im Benutzer nicht definiert!")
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
                ' DollarStatus is 0 while ASK runs and -1 afterwards; -1 is the value left behind
                ' when the method stops because the catalogue is missing.
                DollarStatus = 0
                ASK()
                DollarStatus = -1
                Exit Sub
            End If

            ' The uk_* fields hold the four UK_ values of the user's main catalogue, trimmed, and
            ' are only set when that catalogue row exists.
            uk_tl = iBSStr(dtKASKAT.Rows(0).Item("UK_TL")).Trim
            uk_ma = iBSStr(dtKASKAT.Rows(0).Item("UK_MA")).Trim
            uk_ge = iBSStr(dtKASKAT.Rows(0).Item("UK_GE")).Trim
            uk_lo = iBSStr(dtKASKAT.Rows(0).Item("UK_LO")).Trim


        Catch ex As Exception
            Dim fehler As Fehlermeldung
            fehler = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmdOdbcKASKAT IsNot Nothing Then
                cmdOdbcKASKAT.Dispose()
            End If
        End Try


        ' Farben an akt. BBS anpassen
        F7.ForeColor = F7_FARBE_V
        ' These colours come from shared values, and this point is reached only when every earlier
        ' step succeeded.
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

        ' The catalogue drop-down and the number field share the FARBE_WIF colour pair.
        DD_KAT.Appearance.ForeColor = FARBE_WIF_V
        DD_KAT.Appearance.BackColor = FARBE_WIF_H
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
    End Sub
End Class
