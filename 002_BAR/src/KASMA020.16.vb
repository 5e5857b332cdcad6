' Reads this form's saved settings for the current user and applies them, then loads the user's
' catalog data before colouring the function keys and input fields. Settings live in a single
' KAVOR row per program and user, as one DRVOR string whose keyed entries are written with
' PutItemID and read back with GetItemID. On first run a row of defaults is built and saved, and
' those defaults then pass through the same reading code as stored values. Afterwards KAUSER
' supplies the user's LKA and KATALOG entries, each looked up in KASKAT to fill the lka_* and uk_*
' fields. Any Exit Sub on the way skips every later step, including the colours at the end.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing
Imports Infragistics.Win.UltraWinGrid
Imports System.Data
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Excel
Imports Ionic
Imports Ionic.Zip
Imports GL

Partial Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ' Datenroutinen
    '##### Verbindung zu SQL-Server #####

#Region "Laden der Grids"
    ''' <summary>
    ''' Laden der Grids aufrufen
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim command As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Dim command2 As Odbc.OdbcCommand

        ' All six grid controls get the same company, program name, user, connection and layout
        ' flag, and each starts from the layout named "STANDARD".
        MAANZ.iBSFirma = AppVar.FIRMA
        MAANZ.iBSProgramm = Me.Name
        MAANZ.iBSBenutzer = AppVar.BENUTZER
        MAANZ.iBSLayoutName = "STANDARD"
        MAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        MAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        XXANZ.iBSFirma = AppVar.FIRMA
        XXANZ.iBSProgramm = Me.Name
        XXANZ.iBSBenutzer = AppVar.BENUTZER
        XXANZ.iBSLayoutName = "STANDARD"
        XXANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        XXANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        KAANZ.iBSFirma = AppVar.FIRMA
        KAANZ.iBSProgramm = Me.Name
        KAANZ.iBSBenutzer = AppVar.BENUTZER
        KAANZ.iBSLayoutName = "STANDARD"
        KAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        WGANZ.iBSFirma = AppVar.FIRMA
        WGANZ.iBSProgramm = Me.Name
        WGANZ.iBSBenutzer = AppVar.BENUTZER
        WGANZ.iBSLayoutName = "STANDARD"
        WGANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        WGANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        MWANZ.iBSFirma = AppVar.FIRMA
        MWANZ.iBSProgramm = Me.Name
        MWANZ.iBSBenutzer = AppVar.BENUTZER
        MWANZ.iBSLayoutName = "STANDARD"
        MWANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        MWANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Me.Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Try
            command.Parameters.Clear()
            command.Connection = cnnPGMKAIBS
            ' Filtering on PROGRAMM and BENUTZER gives each form and user their own settings row;
            ' a miss on either column counts as first run below.
            command.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            command.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            command.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            command.CommandType = CommandType.Text
            daKAVOR.SelectCommand = command
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete commands from the select above, which
            ' lets Update write the default row at first run; passing True names the parameters
            ' after the columns.
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' Daten aus der Datenbank lesen
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                ' The default string is built in DRVOR, stored with the program name and user, and
                ' written to the database at once, so the next start finds it. The code below then
                ' reads these defaults just as it reads saved values.
                Dim NWRow As DataRow = dtKAVOR.NewRow
                PutItemID(DRVOR, "tsm_TT", "T")
                PutItemID(DRVOR, "GRAD", "8")
                PutItemID(DRVOR, "MAANZ_ZH", "25")
                PutItemID(DRVOR, "PDF_QUER", "F")
                PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                PutItemID(DRVOR, "EXART_EXCEL", "T")
                PutItemID(DRVOR, "EXART_PDF", "F")
                PutItemID(DRVOR, "SPLITTER_VER", "550")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "1180")
                PutItemID(DRVOR, "ME_Y", "750")
                PutItemID(DRVOR, "MERKER_MAX", "F")
                NWRow.Item("DRVOR") = DRVOR
                NWRow.Item("PROGRAMM") = Me.Name
                NWRow.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(NWRow)
                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first row is used if several match.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ' A stored "T" maximizes the window and skips size and position entirely, so X_POS and
            ' Y_POS are not read from DRVOR on this path and the screen check below uses whatever
            ' values those fields already hold.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim ME_X As Integer = 1180
                Dim ME_Y As Integer = 750
                Try
                    ME_X = iBSInt(GetItemID(DRVOR, "ME_X"))
                    ME_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))
                    ' Sizes under 200 fall back to the defaults; for example, a stored ME_X of 150
                    ' becomes 1180. A failed conversion also restores both defaults through the
                    ' catch.
                    If ME_X < 200 Then
                        ME_X = 1180
                        If ME_X = 1280 Then
                            ME_X = 1180
                        End If
                    End If
                    If ME_Y < 200 Then
                        ME_Y = 750
                    End If
                Catch ex As Exception
                    ME_X = 1180
                    ME_Y = 750
                End Try
                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))

                ' An X_POS of 0 centres the form whatever Y_POS holds; otherwise the saved
                ' position and size are applied together.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                End If
            End If
            Dim allScreens As Screen() = Screen.AllScreens
            Dim exists As Boolean = False
            Dim DName As String = ""
            ' The saved position counts as visible unless it lies past the right or bottom edge
            ' of every screen. For example, X_POS 2000 with only one 1920-wide screen counts as
            ' off-screen; a maximized window saved at -8,-8 stays.
            For Each screen As Screen In allScreens
                DName = DName & screen.DeviceName
                If X_POS <= screen.Bounds.Right AndAlso Y_POS <= screen.Bounds.Bottom Then
                    exists = True
                    Exit For
                End If
            Next

            ' If no screen passes the check, StartMerker is False while tsm_NORM's click runs and
            ' True again afterwards, so any handler that reads it during this call sees False.
            If exists = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If
            H_NUMMER.Value = iBSStr(GetItemID(DRVOR, "LNR")).Trim
            maanz_zh = iBSInt(GetItemID(DRVOR, "MAANZ_ZH"))
            ' A stored or converted zero falls back to 25, the same value as the first-run
            ' default.
            If maanz_zh = 0 Then
                maanz_zh = 25
            End If
            ' An empty value and any value other than "T" both leave the item unchecked; only "T"
            ' checks it and also runs L_SCHRIST.
            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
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
            ' Batch mode always starts unchecked, overriding the stored value read just above.
            tsm_BATCH.Checked = False
            If iBSStr(GetItemID(DRVOR, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TON")) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If
            End If
            ' Unlike most flags here, an empty tsm_TT value means checked, so the item is on
            ' unless the value is something other than "T".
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
            ' Only "9" to "12" select their own size item; anything else, including the default
            ' "8" or an empty value, checks tsm_08.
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
            ' An empty EXART_EXCEL also counts as checked, matching the first-run default.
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
            ' Output choice: empty or "P" checks CB_PDF, "V" checks CB_VOR, and any other text
            ' such as "D" checks CB_DRD.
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
            ' A zero distance becomes 550. The catch also sets 550 when the stored value cannot be
            ' converted or cannot be assigned as the splitter distance.
            Dim SPLITTER_VER As Integer = 0
            Try
                SPLITTER_VER = iBSInt(GetItemID(DRVOR, "SPLITTER_VER"))
                If SPLITTER_VER = 0 Then
                    SPLITTER_VER = 550
                End If
                Me.SPLITTER_VER.SplitterDistance = SPLITTER_VER
            Catch ex As Exception
                Me.SPLITTER_VER.SplitterDistance = 550
            End Try
            Me.SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            ' The stack trace and exception go to Fehlermeldung, and the method ends without
            ' loading user or catalog data.
            Dim stacktrace = New StackTrace()
            Dim fehler As New Fehlermeldung(stacktrace, ex, False, "")
            Exit Sub
        Finally
            ' The Finally block disposes the command on the error exit as well.
            If Not command Is Nothing Then
                command.Dispose()
            End If
        End Try
        command2 = New Odbc.OdbcCommand
        Try
            command2.Connection = cnnPGMKAIBS
            command2.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
            command2.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            command2.CommandType = CommandType.Text
            daKAUSER.SelectCommand = command2
            ' A fresh table is used on each call, so rows from an earlier load are not kept.
            dtKAUSER = New DataTable
            dtKAUSER.Clear()
            daKAUSER.Fill(dtKAUSER)
        Catch ex As Exception
            Dim stacktrace = New StackTrace()
            Dim fehler As New Fehlermeldung(stacktrace, ex, False, "")
            Exit Sub
        Finally
            If Not command2 Is Nothing Then
                command2.Dispose()
            End If
        End Try

        ' All four lka values are reset first, so they stay empty when the user has no LKA entry,
        ' when no catalog matches, or when a failure occurs. If KAUSER returned no row, Rows(0)
        ' throws and the empty outer catch leaves them empty.
        Try
            lka_tl = ""
            lka_ma = ""
            lka_ge = ""
            lka_lo = ""
            If iBSStr(dtKAUSER.Rows(0).Item("LKA")).Trim <> "" Then
                Dim command7 As Odbc.OdbcCommand = New Odbc.OdbcCommand
                Try
                    command7.Connection = cnnPGMKAIBS
                    command7.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
                    ' KT_FIRMA, not AppVar.FIRMA, limits the catalog lookup.
                    command7.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KT_FIRMA
                    command7.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(dtKAUSER.Rows(0).Item("LKA")).Trim
                    command7.CommandType = CommandType.Text
                    daKASKAT.SelectCommand = command7
                    dtKASKAT = New DataTable
                    dtKASKAT.Clear()
                    daKASKAT.Fill(dtKASKAT)
                    If dtKASKAT.Rows.Count > 0 Then
                        lka_tl = iBSStr(dtKASKAT.Rows(0).Item("UK_TL")).Trim
                        lka_ma = iBSStr(dtKASKAT.Rows(0).Item("UK_MA")).Trim
                        lka_ge = iBSStr(dtKASKAT.Rows(0).Item("UK_GE")).Trim
                        lka_lo = iBSStr(dtKASKAT.Rows(0).Item("UK_LO")).Trim
                    End If
                Catch ex As Exception

                Finally
                    If Not command7 Is Nothing Then
                        command7.Dispose()
                    End If
                End Try
            End If
        Catch ex As Exception

        End Try
        ' The user's KATALOG falls back to "1" when no KAUSER row exists or the field is blank.
        Dim Katalog As String = ""
        If dtKAUSER.Rows.Count > 0 Then Katalog = iBSStr(dtKAUSER.Rows(0).Item("KATALOG")).Trim
        If Katalog = "" Then Katalog = "1"
        Dim command13 As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Try
            command13.Connection = cnnPGMKAIBS
            command13.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
            command13.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KT_FIRMA
            command13.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = Katalog
            command13.CommandType = CommandType.Text
            ' This lookup reuses daKASKAT and replaces dtKASKAT, so from here on dtKASKAT holds
            ' the main catalog row, not the LKA one.
            daKASKAT.SelectCommand = command13
            dtKASKAT = New DataTable
            dtKASKAT.Clear()
            daKASKAT.Fill(dtKASKAT)
            ' A catalog missing from KASKAT is reported through ASK, with the message in T0 and a
            ' single OK button in B0, while DollarStatus is 0. DollarStatus is set to -1
            ' afterwards, and the method returns before uk_* and the colours are set.
            If dtKASKAT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Katalog '" & Katalog & "' ist im Benutzer nicht definiert!")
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
                Call ASK()
                DollarStatus = -1
                Exit Sub
            End If
            ' The uk_* fields come from the main catalog and the lka_* fields from the LKA
            ' catalog, both taken from the same four UK_ columns.
            uk_tl = iBSStr(dtKASKAT.Rows(0).Item("UK_TL")).Trim
            uk_ma = iBSStr(dtKASKAT.Rows(0).Item("UK_MA")).Trim
            uk_ge = iBSStr(dtKASKAT.Rows(0).Item("UK_GE")).Trim
            uk_lo = iBSStr(dtKASKAT.Rows(0).Item("UK_LO")).Trim
        Catch ex As Exception
            Dim stacktrace = New StackTrace()
            Dim fehler As New Fehlermeldung(stacktrace, ex, False, "")
            Exit Sub
        Finally
            If Not command13 Is Nothing Then
                command13.Dispose()
            End If
        End Try
        ' The colours are reached only when every earlier step completed without an Exit Sub.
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
#End Region

End Class
