' Loads and saves this form's per-user settings, which are stored as one keyed string in the DRVOR
' column of the KAVOR row for this form's name and the current user. It also loads the user's LKA
' and catalog values from KAUSER and KASKAT. L_HOLE_VG reads that row, or inserts a defaults row,
' and applies the window bounds, splitter, menu toggles, output choice and GRAD item; it then
' fills the lka_* and uk_* fields and the field colours. On close, KASLO024_FormClosed calls
' L_SETZE_VG, which writes the controls' current state back into the same string, and only then
' disposes the form and closes both connections. daKAVOR/dtKAVOR and daKASKAT/dtKASKAT are shared
' by these steps and refilled each time.
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.VisualBasic

Partial Friend Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Loads this user's stored settings for the form, creating a defaults row on first use, then
    ''' loads the user's LKA and KATALOG catalog values. A failure reading the settings row is
    ''' reported and loading continues; other failures exit early and leave the later steps undone.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' Each of the four grids LOANZ, XXANZ, KAANZ and WGANZ gets the same six iBS properties:
        ' firm, this form's name, user, layout "STANDARD", connection string and layout-management
        ' setting.
        LOANZ.iBSFirma = AppVar.FIRMA
        LOANZ.iBSProgramm = Me.Name
        LOANZ.iBSBenutzer = AppVar.BENUTZER
        LOANZ.iBSLayoutName = "STANDARD"
        LOANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        LOANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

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

        Dim cmdDB As New Odbc.OdbcCommand
        Dim I1, I2 As Integer
        Dim HName As String

        ' All settings live in a single KAVOR row per form name and user. Its DRVOR column holds
        ' every value as one keyed string, read with GetItemID and written with PutItemID.
        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDB
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives insert, update and delete statements from the SELECT just
            ' assigned, so daKAVOR.Update can write the defaults row below. Passing True makes the
            ' parameters take their names from the columns.
            Dim cb_Keavadd As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb_Keavadd.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb_Keavadd.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb_Keavadd.GetDeleteCommand(True)

            Dim DR_KAVOR As String = ""

            ' The row count returned by this Fill decides the path: 0 means no row exists yet for
            ' this form and user, so a defaults string is built and inserted.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim NewRow As DataRow
                NewRow = dtKAVOR.NewRow
                ' The defaults contain no tsm_SCHRIST, tsm_TON or AUSGABE entries. When those
                ' values are empty, the branches below treat them as unchecked, unchecked and PDF.
                PutItemID(DR_KAVOR, "tsm_TT", "T")
                PutItemID(DR_KAVOR, "GRAD", "8")
                PutItemID(DR_KAVOR, "LOANZ_ZH", "25")
                PutItemID(DR_KAVOR, "PDF_QUER", "F")
                PutItemID(DR_KAVOR, "SCHWARZ_WEISS", "F")
                PutItemID(DR_KAVOR, "EXART_EXCEL", "T")
                PutItemID(DR_KAVOR, "EXART_PDF", "F")
                PutItemID(DR_KAVOR, "SPLITTER_VER", "300")
                PutItemID(DR_KAVOR, "X_POS", "0")
                PutItemID(DR_KAVOR, "Y_POS", "0")
                PutItemID(DR_KAVOR, "ME_X", "1000")
                PutItemID(DR_KAVOR, "ME_Y", "500")
                PutItemID(DR_KAVOR, "MERKER_MAX", "F")
                NewRow.Item("DRVOR") = DR_KAVOR
                NewRow.Item("PROGRAMM") = Me.Name
                NewRow.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(NewRow)
                ' The row is written to the database at once. This is why L_SETZE_VG can later
                ' read Rows(0) without creating it.
                daKAVOR.Update(dtKAVOR)
            Else
                DR_KAVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            If iBSStr(GetItemID(DR_KAVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                ' The 1280x750 fallback applies to each dimension separately. For example, stored
                ' ME_X 150 and ME_Y 600 give 1280x600, while an exception from either read resets
                ' both values.
                I1 = 1280
                I2 = 750
                Try
                    I1 = iBSInt(GetItemID(DR_KAVOR, "ME_X"))
                    I2 = iBSInt(GetItemID(DR_KAVOR, "ME_Y"))
                    If I1 < 200 Then I1 = 1280
                    If I2 < 200 Then I2 = 750
                Catch ex As Exception
                    I1 = 1280
                    I2 = 750
                End Try
                ' X_POS and Y_POS are form fields that the screen check below also uses. On the
                ' maximized branch they are not read from DR_KAVOR, so that check sees whatever
                ' they held before.
                X_POS = iBSInt(GetItemID(DR_KAVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DR_KAVOR, "Y_POS"))
                ' An X_POS of 0, as in the defaults row, centres the form whatever Y_POS is, and
                ' the stored size is not applied. Any other X_POS places and sizes the form with
                ' SetDesktopBounds using I1 by I2.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, I1, I2)
                End If

            End If

            ' Each stored coordinate is compared with every screen's right and bottom edge. The
            ' position counts as visible if it lies within the edges of any screen.
            Dim screens As Screen() = Screen.AllScreens
            ' Only the right and bottom edges are compared, and one passing screen is enough.
            ' Example: with a single 1920x1080 screen at the origin, X_POS 2500 or Y_POS 1200
            ' leaves HScreen False.
            Dim HScreen As Boolean = False
            HName = ""
            For Each screen In screens
                HName += screen.DeviceName

                I2 = screen.Bounds.Right
                I1 = screen.Bounds.Bottom

                If X_POS <= I2 AndAlso Y_POS <= I1 Then
                    HScreen = True
                End If

            Next screen
            ' When no screen passes, tsm_NORM is clicked from code while StartMerker is False.
            ' StartMerker is True after the click whatever it held before.
            If Not HScreen Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' A LOANZ_ZH of 0 falls back to 25, the same value the defaults row stores.
            loanz_zh = iBSInt(GetItemID(DR_KAVOR, "LOANZ_ZH"))
            If loanz_zh = 0 Then
                loanz_zh = 25
            End If

            ' tsm_SCHRIST is the only toggle here that triggers further work. When it is "T",
            ' L_SCHRIST runs during loading, before the KAUSER and catalog values below are read.
            If iBSStr(GetItemID(DR_KAVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(DR_KAVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_KAVOR, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            Else
                If iBSStr(GetItemID(DR_KAVOR, "tsm_TON")) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If
            End If

            ' tsm_TT and tsm_EXART_EXCEL are the two toggles that become checked when their value
            ' is empty. tsm_SCHRIST, tsm_TON, tsm_QUER, tsm_SW and tsm_EXART_PDF become unchecked.
            If iBSStr(GetItemID(DR_KAVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DR_KAVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_KAVOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(DR_KAVOR, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' AUSGABE is trimmed before comparing. Empty or P selects CB_PDF, V selects CB_VOR,
            ' and any other value selects CB_DRD; that includes D, which L_SETZE_VG writes for
            ' CB_DRD.
            If iBSStr(GetItemID(DR_KAVOR, "AUSGABE")).Trim = "" Then
                CB_PDF.Checked = True
            Else
                If iBSStr(GetItemID(DR_KAVOR, "AUSGABE")).Trim = "P" Then
                    CB_PDF.Checked = True
                Else
                    If iBSStr(GetItemID(DR_KAVOR, "AUSGABE")).Trim = "V" Then
                        CB_VOR.Checked = True
                    Else
                        CB_DRD.Checked = True
                    End If
                End If
            End If

            ' GRAD values 9 through 12 select their matching item. 8, empty or any other value
            ' selects tsm_08, which matches the "8" in the defaults row.
            If iBSStr(GetItemID(DR_KAVOR, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf iBSStr(GetItemID(DR_KAVOR, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf iBSStr(GetItemID(DR_KAVOR, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf iBSStr(GetItemID(DR_KAVOR, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            If iBSStr(GetItemID(DR_KAVOR, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(DR_KAVOR, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_KAVOR, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(DR_KAVOR, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DR_KAVOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(DR_KAVOR, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            Dim Merker_H As Integer = 0

            ' A stored 0 becomes 550, even though the defaults row stores 300. A SplitContainer
            ' throws when given a distance outside its allowed range, which leads into the Catch
            ' below.
            Try
                Merker_H = iBSInt(GetItemID(DR_KAVOR, "SPLITTER_VER"))
                If Merker_H = 0 Then
                    Merker_H = 550
                End If
                SPLITTER_VER.SplitterDistance = Merker_H
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 550
                ' Exit Sub still runs the outer Finally, but it skips the border style, the KAUSER
                ' and KASKAT lookups and the field colours. If assigning 550 itself throws, the
                ' outer Catch reports it and loading continues.
                Exit Sub
            End Try
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            ' Any failure above is reported and loading continues with KAUSER, the catalog and the
            ' field colours.
            Dim errTrace As New StackTrace
            Dim errMessage As New Fehlermeldung(errTrace, ex, False, "")
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        ' dtKAUSER is replaced by a new table on every call. If this read fails, the error is
        ' reported and the method exits, so the lka_*, uk_* fields and colours are not set.
        Dim cmdDB_KAUSER As New Odbc.OdbcCommand

        Try
            cmdDB_KAUSER.Connection = cnnPGMKAIBS
            cmdDB_KAUSER.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
            cmdDB_KAUSER.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB_KAUSER.CommandType = CommandType.Text
            daKAUSER.SelectCommand = cmdDB_KAUSER
            dtKAUSER = New DataTable
            dtKAUSER.Clear()
            daKAUSER.Fill(dtKAUSER)
        Catch ex As Exception
            Dim errTrace As New StackTrace
            Dim errMessage As New Fehlermeldung(errTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdDB_KAUSER Is Nothing Then cmdDB_KAUSER.Dispose()
        End Try

        Try
            ' The four lka_* fields are cleared first, so they stay empty when the user has no LKA
            ' or no matching KASKAT row. Every error in this block is swallowed without a report,
            ' including Rows(0) on an empty dtKAUSER.
            lka_tl = ""
            lka_ma = ""
            lka_ge = ""
            lka_lo = ""
            If iBSStr(dtKAUSER.Rows(0).Item("LKA")).Trim <> "" Then
                Dim cmdDB_LKA As New Odbc.OdbcCommand
                Try
                    cmdDB_LKA.Connection = cnnPGMKAIBS
                    cmdDB_LKA.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
                    cmdDB_LKA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KT_FIRMA
                    cmdDB_LKA.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(dtKAUSER.Rows(0).Item("LKA")).Trim
                    cmdDB_LKA.CommandType = CommandType.Text
                    ' The catalog lookup below reuses daKASKAT and dtKASKAT, replacing both the
                    ' SelectCommand and the table. Only the lka_* values carry this lookup's
                    ' result forward.
                    daKASKAT.SelectCommand = cmdDB_LKA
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
                End Try
            End If
        Catch ex As Exception
        End Try

        Dim K_Merker As String = ""

        ' A user without a KAUSER row falls back to catalog "1" like an empty KATALOG.
        If dtKAUSER.Rows.Count > 0 Then
            K_Merker = iBSStr(dtKAUSER.Rows(0).Item("KATALOG")).Trim
        End If
        If K_Merker = "" Then
            K_Merker = "1"
        End If

        Dim cmdDB_KASKAT As New Odbc.OdbcCommand

        Try
            cmdDB_KASKAT.Connection = cnnPGMKAIBS
            ' This is the same KASKAT query as the LKA lookup, but keyed by the user's catalog
            ' number K_Merker. The UK_TL, UK_MA, UK_GE and UK_LO columns of the first matching row
            ' go into the uk_* fields.
            cmdDB_KASKAT.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
            cmdDB_KASKAT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KT_FIRMA
            cmdDB_KASKAT.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = K_Merker
            cmdDB_KASKAT.CommandType = CommandType.Text
            daKASKAT.SelectCommand = cmdDB_KASKAT
            dtKASKAT = New DataTable
            dtKASKAT.Clear()
            daKASKAT.Fill(dtKASKAT)

            ' An unknown catalog number shows a single-button message through ASK, built from
            ' keyed text entries T0 to T5 and button entries B0 to B5. The method then leaves
            ' before the uk_* fields and colours are set. DollarStatus is 0 during the ASK call
            ' and -1 afterwards.
            If dtKASKAT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Katalog '" & K_Merker & "' ist im Benutzer nicht definiert!")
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
                DollarStatus = -1
                Exit Sub
            End If

            uk_tl = iBSStr(dtKASKAT.Rows(0).Item("UK_TL")).Trim
            uk_ma = iBSStr(dtKASKAT.Rows(0).Item("UK_MA")).Trim
            uk_ge = iBSStr(dtKASKAT.Rows(0).Item("UK_GE")).Trim
            uk_lo = iBSStr(dtKASKAT.Rows(0).Item("UK_LO")).Trim
        Catch ex As Exception
            Dim errTrace As New StackTrace
            Dim errMessage As New Fehlermeldung(errTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' The colours are reached unless the splitter fallback, the KAUSER read or the catalog
        ' lookup exited early. A reported failure in the KAVOR block or a silent one in the LKA
        ' block does not stop them.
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
    ''' Writes the current window, splitter and menu state back into this form's and user's KAVOR
    ''' row, which L_HOLE_VG creates or reads. It starts from the stored DRVOR string, so any key it
    ''' does not set keeps its stored value. Any failure, including a missing row or a failing
    ''' update, ends in the error message in the Catch.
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
            daKAVOR.Fill(dtKAVOR)

            Dim cb_Keavadd As New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cb_Keavadd.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb_Keavadd.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb_Keavadd.GetDeleteCommand(True)

            Dim DR_KAVOR As String = ""
            ' Rows(0) must exist here; L_HOLE_VG inserts it on first use. Without it, the
            ' exception lands in the Catch below and no values are written.
            DR_KAVOR = dtKAVOR.Rows(0).Item("DRVOR")

            Dim NewRow As DataRow

            ' NewRow is the existing row, not a new one. Changing its DRVOR marks it modified, so
            ' daKAVOR.Update sends the builder's UPDATE rather than an INSERT.
            NewRow = dtKAVOR.Rows(0)
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(DR_KAVOR, "MERKER_MAX", "T")
            Else
                PutItemID(DR_KAVOR, "MERKER_MAX", "F")
            End If

            ' These record the current bounds even when maximized. On load they are used only when
            ' MERKER_MAX is F. A minimized form keeps the previously stored bounds.
            If Me.WindowState <> FormWindowState.Minimized Then
                PutItemID(DR_KAVOR, "X_POS", CStr(Me.Location.X))
                PutItemID(DR_KAVOR, "Y_POS", CStr(Me.Location.Y))
                PutItemID(DR_KAVOR, "ME_X", CStr(Me.Width))
                PutItemID(DR_KAVOR, "ME_Y", CStr(Me.Height))
            End If

            Dim Merker_H As Integer = 0

            ' The distance is stored exactly as it is. On the next load, 0 becomes 550, and a
            ' value the SplitContainer rejects ends L_HOLE_VG before the catalog steps.
            Merker_H = SPLITTER_VER.SplitterDistance
            PutItemID(DR_KAVOR, "SPLITTER_VER", CStr(Merker_H))

            If tsm_SCHRIST.Checked Then
                PutItemID(DR_KAVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(DR_KAVOR, "tsm_SCHRIST", "F")
            End If

            If tsm_TON.Checked Then
                PutItemID(DR_KAVOR, "tsm_TON", "T")
            Else
                PutItemID(DR_KAVOR, "tsm_TON", "F")
            End If

            If tsm_TT.Checked Then
                PutItemID(DR_KAVOR, "tsm_TT", "T")
            Else
                PutItemID(DR_KAVOR, "tsm_TT", "F")
            End If

            If tsm_EXART_EXCEL.Checked Then
                PutItemID(DR_KAVOR, "EXART_EXCEL", "T")
            Else
                PutItemID(DR_KAVOR, "EXART_EXCEL", "F")
            End If

            If tsm_SW.Checked Then
                PutItemID(DR_KAVOR, "SCHWARZ_WEISS", "T")
            Else
                PutItemID(DR_KAVOR, "SCHWARZ_WEISS", "F")
            End If

            If tsm_EXART_PDF.Checked Then
                PutItemID(DR_KAVOR, "EXART_PDF", "T")
            Else
                PutItemID(DR_KAVOR, "EXART_PDF", "F")
            End If

            If tsm_QUER.Checked Then
                PutItemID(DR_KAVOR, "PDF_QUER", "T")
            Else
                PutItemID(DR_KAVOR, "PDF_QUER", "F")
            End If

            If tsm_09.Checked Then
                PutItemID(DR_KAVOR, "GRAD", "9")
            ElseIf tsm_10.Checked Then
                PutItemID(DR_KAVOR, "GRAD", "10")
            ElseIf tsm_11.Checked Then
                PutItemID(DR_KAVOR, "GRAD", "11")
            ElseIf tsm_12.Checked Then
                PutItemID(DR_KAVOR, "GRAD", "12")
            Else
                PutItemID(DR_KAVOR, "GRAD", "8")
            End If

            ' AUSGABE is written only when one of the three boxes is checked; otherwise the stored
            ' letter stays. P, V and D map back to CB_PDF, CB_VOR and CB_DRD in L_HOLE_VG.
            If CB_PDF.Checked Then
                PutItemID(DR_KAVOR, "AUSGABE", "P")
            ElseIf CB_VOR.Checked Then
                PutItemID(DR_KAVOR, "AUSGABE", "V")
            ElseIf CB_DRD.Checked Then
                PutItemID(DR_KAVOR, "AUSGABE", "D")
            End If

            ' If LOANZ has no active row, the exception is ignored and the stored LOANZ_ZH stays.
            ' L_HOLE_VG reads that value into loanz_zh on the next start.
            Try
                PutItemID(DR_KAVOR, "LOANZ_ZH", CStr(iBSInt(LOANZ.ActiveRow.Height)))
            Catch ex As Exception
            End Try

            NewRow.Item("DRVOR") = DR_KAVOR
            NewRow.Item("PROGRAMM") = Me.Name
            NewRow.Item("BENUTZER") = AppVar.BENUTZER
            ' The PROGRAMM and BENUTZER assignments repeat the values the row was selected with.
            ' Update then writes the single modified row through the builder's UPDATE command.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ' This German message about failing to write the settings is shown through ASK with a
            ' single button. The method then exits after the Finally disposes cmdDB.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben!")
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
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' The closing steps run only when VerboteneVarianten does not contain "024". Otherwise the
    ''' settings are not saved and the connections are not closed here; only the menu notification
    ''' below runs.
    ''' </summary>
    Private Sub KASLO024_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If VerboteneVarianten.IndexOf("024") < 0 Then
            If tsm_TON.Checked = True Then KASOUT.SOUND(TonProgrammEnde, 1000)
            ' F7 briefly shows F7Farbe: Refresh paints the colour before Sleep blocks the UI
            ' thread for 100 ms, and then F7_FARBE_H is set again.
            F7.BackColor = F7Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H

            ' Settings are saved before Dispose and before cnnPGMKAIBS is closed, because
            ' L_SETZE_VG reads the controls' state and queries through that connection.
            L_SETZE_VG()

            Me.Dispose()

            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If

        ' Only a form that is not modal reports its end to AppVar.MENU, by form name. A modal
        ' form, or a missing menu, skips the call.
        If Not Me.Modal Then
            If Not AppVar.MENU Is Nothing Then AppVar.MENU.PGMEnde(Me.Name)
        End If

    End Sub
    Private Sub KASLO024_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub
    Private Sub KASLO024_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
    End Sub
End Class
