' Prepares this form from stored data in one pass. It hands the ZFANZ, KAANZ and DRANZ controls
' their layout settings, then reads the per-form, per-user settings string DRVOR from KAVOR,
' creating it with defaults if it is absent. That string drives window size, splitters, print
' template, output choice and menu states. Next it loads the project from KABPRO, its percentage
' data from KABPRZ and its status from KASPST, and finally colours the display fields. A failure
' in the settings, project, percentage or status query ends the method, so the colouring at the
' end runs only when all of them succeed.
Imports GL
Imports GL.iBSVariable

Partial Friend Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Private Sub L_HOLE_VG()"
    ''' <summary>
    ''' Takes no parameters. Inputs come from shared values such as FIRMA, BENUTZER, PR_FIRMA and
    ''' PROJEKT_NR, and results land in form controls and in fields such as X_POS, Y_POS and
    ''' dranz_zh.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' All three controls receive identical values: company, this form's name as program, user,
        ' the "STANDARD" layout name, the connection string and the LayoutVerwalten flag.
        ZFANZ.iBSFirma = FIRMA
        ZFANZ.iBSProgramm = Me.Name
        ZFANZ.iBSBenutzer = BENUTZER
        ZFANZ.iBSLayoutName = "STANDARD"
        ZFANZ.iBSConnectionString = cnnStrgDBIBS
        ZFANZ.iBSLayoutVerwalten = LayoutVerwalten

        KAANZ.iBSFirma = FIRMA
        KAANZ.iBSProgramm = Me.Name
        KAANZ.iBSBenutzer = BENUTZER
        KAANZ.iBSLayoutName = "STANDARD"
        KAANZ.iBSConnectionString = cnnStrgDBIBS
        KAANZ.iBSLayoutVerwalten = LayoutVerwalten

        DRANZ.iBSFirma = FIRMA
        DRANZ.iBSProgramm = Me.Name
        DRANZ.iBSBenutzer = BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = LayoutVerwalten

        Dim cmdKAVOR As New System.Data.Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Try

            cmdKAVOR.Connection = cnnPGMKAIBS
            ' Settings are keyed by form name (Me.Name) and user, so each form keeps its own
            ' settings per user; only the first returned row is read.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = BENUTZER
            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR
            ' Clearing first keeps a repeated call from stacking rows from an earlier load into
            ' dtKAVOR.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete statements from the SELECT, which lets
            ' daKAVOR.Update below write the default row; passing True names the parameters after
            ' the columns.
            Dim cmdKAVOR_InsBld As System.Data.Odbc.OdbcCommandBuilder = New System.Data.Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmdKAVOR_InsBld.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdKAVOR_InsBld.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdKAVOR_InsBld.GetDeleteCommand(True)

            Dim DRVOR As String = ""

            ' When no row exists, a default string is built. Examples are MERKER_MAX "F" and X_POS
            ' "0", so a first opening takes the not-maximised, centred path below.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                ' kein Datensatz
                Dim newRow As DataRow
                newRow = dtKAVOR.NewRow

                'Defaultwerte in DRVOR schreiben

                PutItemID(DRVOR, "tsm_TT", "T")
                PutItemID(DRVOR, "GRAD", "8")
                PutItemID(DRVOR, "DRANZ_ZH", "25")
                PutItemID(DRVOR, "PDF_QUER", "F")
                PutItemID(DRVOR, "EXART_EXCEL", "T")
                PutItemID(DRVOR, "EXART_PDF", "F")
                PutItemID(DRVOR, "Mit_EFB", "F")
                PutItemID(DRVOR, "BGK", "F")
                PutItemID(DRVOR, "AGK", "F")
                PutItemID(DRVOR, "WUG", "F")
                PutItemID(DRVOR, "SPLITTER_HOR", "301")
                PutItemID(DRVOR, "SPLITTER_VER", "900")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")

                PutItemID(DRVOR, "ME_X", "1280")
                PutItemID(DRVOR, "ME_Y", "800")
                PutItemID(DRVOR, "MERKER_MAX", "F")

                'Defaultwerte in Tabelle schreiben
                newRow("DRVOR") = DRVOR
                ' The new row carries the string together with the program and user key so the
                ' next load finds it, and Update inserts it at once.
                newRow("PROGRAMM") = Me.Name
                newRow("BENUTZER") = BENUTZER
                dtKAVOR.Rows.Add(newRow)
                daKAVOR.Update(dtKAVOR)
            Else
                ' For an existing row, its DRVOR column replaces the empty string and every later
                ' lookup reads from it.
                DRVOR = dtKAVOR.Rows(0)("DRVOR")
            End If

            ' MERKER_MAX "T" maximises the window and skips restoring size and position.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else

                Dim ME_X As Integer = 1280
                Dim ME_Y As Integer = 800

                ' Stored sizes below 200 fall back to 1280 or 800. For example, ME_X "150" gives
                ' 1280 while ME_Y "950" stays 950. Any exception while reading resets both values.
                Try
                    ME_X = iBSInt(GetItemID(DRVOR, "ME_X"))
                    ME_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))

                    If ME_X < 200 Then ME_X = 1280
                    If ME_Y < 200 Then ME_Y = 800

                Catch ex As Exception
                    ME_X = 1280
                    ME_Y = 800
                End Try

                'Form auf DRVOR-Werte setzen
                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                ' X_POS 0 means no saved position: the form is centred, and Y_POS and the stored
                ' size are not applied. Otherwise SetDesktopBounds places it; for example, 100, 50
                ' with 1280 by 800 spans x 100 to 1380.
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                End If
            End If

            ' This check runs in both branches. In the maximised branch, X_POS and Y_POS are not
            ' read in this method and keep whatever values the fields already had.
            Dim screens() As System.Windows.Forms.Screen = System.Windows.Forms.Screen.AllScreens

            Dim visible As Boolean = False
            Dim screen_name As String = ""

            ' A position counts as on-screen as soon as X_POS and Y_POS lie left of and above one
            ' monitor's right and bottom edges. The loop stops at the first such monitor.
            For Each screen In screens
                screen_name = screen_name & screen.DeviceName
                Dim w As Integer = screen.Bounds.Width
                Dim h As Integer = screen.Bounds.Height

                ' X_POS 2500 on a single 1920 by 1080 monitor at 0,0 fails, since 2500 exceeds
                ' 0+1920. With a second monitor of that size at 1920,0 it passes, as 2500 <= 3840.
                If X_POS <= screen.Bounds.X + w AndAlso Y_POS <= screen.Bounds.Y + h Then
                    visible = True
                    Exit For
                End If
            Next screen

            ' With no matching monitor, the normal-window command is run through PerformClick.
            ' StartMerker is False only while that click runs and is set back to True afterwards.
            If Not visible Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            'Splitter immer herstellen, auch wenn in der vorherigen Sitzung geschlossen.
            Dim SP_X As Integer = 0
            ' A zero distance means unset: SPLITTER_HOR then gets 401 and SPLITTER_VER gets 900.
            ' If reading or assigning throws, for example for a distance the container does not
            ' allow, both fall back to 400 and 900.
            Try
                SP_X = iBSInt(GetItemID(DRVOR, "SPLITTER_HOR"))
                If SP_X = 0 Then SP_X = 401
                SPLITTER_HOR.SplitterDistance = SP_X

                SP_X = iBSInt(GetItemID(DRVOR, "SPLITTER_VER"))
                If SP_X = 0 Then SP_X = 900
                SPLITTER_VER.SplitterDistance = SP_X
            Catch ex As Exception
                SPLITTER_HOR.SplitterDistance = 400
                SPLITTER_VER.SplitterDistance = 900
            End Try

            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

            ' The template value is trimmed. A blank value leaves DD_DV empty; otherwise the value
            ' is shown and its comment is loaded.
            If iBSStr(GetItemID(DRVOR, "Vorlage")).Trim = "" Then
                DD_DV.Value = ""
            Else
                DD_DV.Value = iBSStr(GetItemID(DRVOR, "Vorlage")).Trim
                Dim cLLKommentar As New LLKommentar
                Try
                    ' Only the text before the first "-->" names the list file: "ABC-->xyz" opens
                    ' DRUCKVORLAGEN\ABC.LST. Errors while reading it are ignored, so a missing
                    ' file does not stop loading.
                    Dim strSplitter() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
                    cLLKommentar.LeseKommentar(DRUCKVORLAGEN & "\" & strSplitter(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
                Catch ex As Exception

                End Try
            End If

            DD_DRU.Text = iBSStr(GetItemID(DRVOR, "DD_DRU"))

            ' After trimming, a blank AUSGABE or "P" checks CB_PDF, "V" checks CB_VOR and any
            ' other value checks CB_DRD. Only one box is set here; the others keep their current
            ' state.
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
            ' The flag keys below share one rule: only an exact "T" checks the item. An empty key
            ' gives a different result per key: tsm_TT, EXART_EXCEL and tsm_KFAKTOR then default
            ' to checked, the rest to unchecked.
            If iBSStr(GetItemID(DRVOR, "CB_HKA")) = "" Then
                CB_HKA.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_HKA")) = "T" Then
                    CB_HKA.Checked = True
                Else
                    CB_HKA.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "CB_KA0")) = "" Then
                CB_KA0.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_KA0")) = "T" Then
                    CB_KA0.Checked = True
                Else
                    CB_KA0.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                ' Only a stored "T" also calls L_SCHRIST, directly after the item is checked.
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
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

            ' BGK, AGK, WUG, KFAK and Mit_EFB have no separate empty case: any value other than
            ' "T", including a missing one, unchecks the item.
            If iBSStr(GetItemID(DRVOR, "BGK")) = "T" Then
                tsm_BGK.Checked = True
            Else
                tsm_BGK.Checked = False
            End If

            If iBSStr(GetItemID(DRVOR, "AGK")) = "T" Then
                tsm_AGK.Checked = True
            Else
                tsm_AGK.Checked = False
            End If

            If iBSStr(GetItemID(DRVOR, "WUG")) = "T" Then
                tsm_WUG.Checked = True
            Else
                tsm_WUG.Checked = False
            End If

            If iBSStr(GetItemID(DRVOR, "KFAK")) = "T" Then
                tsm_KFAK.Checked = True
            Else
                tsm_KFAK.Checked = False
            End If

            If iBSStr(GetItemID(DRVOR, "Mit_EFB")) = "T" Then
                CB_EFB.Checked = True
            Else
                CB_EFB.Checked = False
            End If

            ' Any DRANZ_ZH that iBSInt turns into 0 falls back to 25, the same value written as
            ' the default.
            dranz_zh = iBSInt(GetItemID(DRVOR, "DRANZ_ZH"))
            If dranz_zh = 0 Then dranz_zh = 25

            If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' tsm_GRID "F" selects the fixed item; blank or any other value selects the variable
            ' one. Both items are set every time, so exactly one ends up checked.
            If iBSStr(GetItemID(DRVOR, "tsm_GRID")) = "" Then
                tsm_GRID_VAR.Checked = True
                tsm_GRID_FIX.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_GRID")) = "F" Then
                    tsm_GRID_FIX.Checked = True
                    tsm_GRID_VAR.Checked = False
                Else
                    tsm_GRID_VAR.Checked = True
                    tsm_GRID_FIX.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_KFAKTOR")) = "" Then
                tsm_KFAKTOR.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_KFAKTOR")) = "T" Then
                    tsm_KFAKTOR.Checked = True
                Else
                    tsm_KFAKTOR.Checked = False
                End If
            End If

            ' GRAD "9" to "12" checks the matching item; anything else, including the default "8",
            ' checks tsm_08. Other size items are not unchecked here.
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

            If iBSStr(GetItemID(DRVOR, "tsm_UKA")) = "" Then
                tsb_UKA.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_UKA")) = "T" Then
                    tsb_UKA.Checked = True
                Else
                    tsb_UKA.Checked = False
                End If
            End If
            tsb_UKA.Checked = False
            If tsb_UKA.Checked Then
                tsb_UKA.Text = "Verdichtung Unterkostenarten (Aktiviert)"
            Else
                tsb_UKA.Text = "Verdichtung Unterkostenarten (Nicht Aktiviert)"
            End If

            If iBSStr(GetItemID(DRVOR, "CB_2S")) = "" Then
                CB_2S.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_2S")) = "T" Then
                    CB_2S.Checked = True
                Else
                    CB_2S.Checked = False
                End If
            End If

            ' ZFREI_01 and ZFREI_02 go into the text boxes exactly as stored, without passing
            ' through iBSStr.
            tst_ZFREI_01.Text = GetItemID(DRVOR, "ZFREI_01")
            tst_ZFREI_02.Text = GetItemID(DRVOR, "ZFREI_02")

        Catch ex As Exception
            ' Any exception in the settings stage leaves the method with no message. The form
            ' stays open, but no project is loaded and no colours are set.
            Exit Sub
        Finally
            If Not cmdKAVOR Is Nothing Then cmdKAVOR.Dispose()
        End Try

        '---------------------Projekt----------------------------------------------
        Dim cmdKABPRO As New System.Data.Odbc.OdbcCommand

        Try
            ' The project is looked up by PR_FIRMA and PROJEKT_NR; rows are added to dtKABPRO and
            ' only the first is used.
            cmdKABPRO.Connection = cnnPGMKAIBS
            cmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmdKABPRO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPRO.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABPRO.CommandType = CommandType.Text

            daKABPRO.SelectCommand = cmdKABPRO
            daKABPRO.Fill(dtKABPRO)

            ' With no project found, ASKText gets a one-button message. T0 holds the text, which
            ' names the project from dtKAUSER's first row; B0 holds OK; the other slots stay
            ' empty. ASK shows it, then the form closes.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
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
                Exit Sub
            End If

            ' The heading joins number and three name lines, each trimmed, with single spaces; an
            ' empty name line still leaves its separating space.
            Dim pr_NR As String = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
            Dim pr_KBEZ1 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            Dim pr_KBEZ2 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
            Dim pr_KBEZ3 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim

            A_PROJEKT.Text = pr_NR & " " & pr_KBEZ1 & " " & pr_KBEZ2 & " " & pr_KBEZ3

        Catch ex As Exception
            ' Database errors in this stage are reported through Fehlermeldung with the current
            ' stack trace, and the form is closed.
            Dim st As New StackTrace()
            Dim ft As New Fehlermeldung(st, ex, False, "")
            Me.Close()
            Exit Sub
        Finally
            If Not cmdKABPRO Is Nothing Then cmdKABPRO.Dispose()
        End Try

        ' This call sits outside the try because reaching it guarantees that dtKABPRO has a first
        ' row; that row's USTNR is passed to L_LESE_MW.
        L_LESE_MW(iBSInt(dtKABPRO.Rows(0)("USTNR")))

        Dim cmdKABPRZ As New System.Data.Odbc.OdbcCommand

        Try
            cmdKABPRZ.Connection = cnnPGMKAIBS
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmdKABPRZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPRZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABPRZ.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = cmdKABPRZ
            daKABPRZ.Fill(dtKABPRZ)

            ' DATEN is another key-value string. PRO_LN holds a comma list whose first entry is in
            ' hundredths: "1250,…" gives 1250, shown as 12.50 in LN_PRO with the current culture's
            ' separator. Parse errors are ignored and leave LN_PRO as it was.
            If dtKABPRZ.Rows.Count > 0 Then
                Dim DATEN As String = dtKABPRZ.Rows(0)("DATEN")
                Dim PRO_SK As Integer = 0
                Dim PRO_LN As Integer = 0
                Try
                    Dim LNSK() As String = GetItemID(DATEN, "PRO_LN").Split(",")
                    PRO_LN = iBSInt(LNSK(0))
                    LN_PRO.Value = iBSDec(PRO_LN / 100).ToString("##0.00")
                    LNSK = GetItemID(DATEN, "PRO_SK").Split(",")
                    PRO_SK = iBSInt(LNSK(0))
                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ft As New Fehlermeldung(st, ex, False, "")
            Me.Close()
            Exit Sub
        Finally
            If Not cmdKABPRZ Is Nothing Then cmdKABPRZ.Dispose()
        End Try

        ' F8 is enabled here and turned off again only by the archive check below.
        F8.Enabled = True

        ' The status lookup runs only for a non-blank STATUS, and it uses ST_FIRMA rather than
        ' PR_FIRMA as the company key.
        If iBSStr(dtKABPRO.Rows(0)("STATUS")).Trim <> "" Then 'Projektstatus kennen?
            Dim cmdKASPST As New System.Data.Odbc.OdbcCommand
            Try
                cmdKASPST.Parameters.Clear()
                cmdKASPST.Connection = cnnPGMKAIBS
                cmdKASPST.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                cmdKASPST.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ST_FIRMA
                cmdKASPST.Parameters.Add("STATUS", Odbc.OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0)("STATUS")).Trim
                cmdKASPST.CommandType = CommandType.Text

                daKASPST.SelectCommand = cmdKASPST
                ' A fresh table replaces dtKASPST, so only this status's rows are examined.
                dtKASPST = New DataTable
                daKASPST.Fill(dtKASPST)

                If dtKASPST.Rows.Count > 0 Then
                    ' ARCHIV "T" marks the project as protected: a warning with BI "W" is shown,
                    ' and ZFANZ and F8 are disabled.
                    If iBSStr(dtKASPST.Rows(0)("ARCHIV")).Trim = "T" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Zuschläge und Kosten dieses Projektes sind geschützt [-->Projektstatus]!")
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
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        ZFANZ.Enabled = False
                        F8.Enabled = False
                    End If
                End If
            Catch ex As Exception
                ' Unlike the earlier stages, a failure here reports the error but keeps the form
                ' open; only the colouring below is skipped.
                Dim st As New StackTrace()
                Dim ft As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

        End If

        ' Each FARBE pair supplies foreground and background for one group: the project heading,
        ' the totals, the active inputs SK_PRO and LN_PRO, further totals, the ANZ labels, and the
        ' F7 and F8 buttons.
        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H

        GESAMT_H.Appearance.ForeColor = FARBE_WIF_V
        GESAMT_H.Appearance.BackColor = FARBE_WIF_H
        GESAMT_N.Appearance.ForeColor = FARBE_WIF_V
        GESAMT_N.Appearance.BackColor = FARBE_WIF_H
        GESAMT_K.Appearance.ForeColor = FARBE_WIF_V
        GESAMT_K.Appearance.BackColor = FARBE_WIF_H
        GESAMT_F.Appearance.ForeColor = FARBE_WIF_V
        GESAMT_F.Appearance.BackColor = FARBE_WIF_H
        GESAMT_D.Appearance.ForeColor = FARBE_WIF_V
        GESAMT_D.Appearance.BackColor = FARBE_WIF_H

        SK_PRO.Appearance.ForeColor = FARBE_AKT_V
        SK_PRO.Appearance.BackColor = FARBE_AKT_H
        LN_PRO.Appearance.ForeColor = FARBE_AKT_V
        LN_PRO.Appearance.BackColor = FARBE_AKT_H

        GESAMT_FIK.Appearance.ForeColor = FARBE_ANZ_V
        GESAMT_FIK.Appearance.BackColor = FARBE_ANZ_H
        GESAMT_UML.Appearance.ForeColor = FARBE_ANZ_V
        GESAMT_UML.Appearance.BackColor = FARBE_ANZ_H
        GESAMT_NEP.Appearance.ForeColor = FARBE_ANZ_V
        GESAMT_NEP.Appearance.BackColor = FARBE_ANZ_H
        GESAMT_M.Appearance.ForeColor = FARBE_ANZ_V
        GESAMT_M.Appearance.BackColor = FARBE_ANZ_H
        GESAMT_B.Appearance.ForeColor = FARBE_ANZ_V
        GESAMT_B.Appearance.BackColor = FARBE_ANZ_H

        ANZ_OZ.ForeColor = FARBE_HIL_V
        ANZ_OZ.BackColor = FARBE_HIL_H

        ANZ_PM.ForeColor = FARBE_HIL_V
        ANZ_PM.BackColor = FARBE_HIL_H

        ANZ_PZ.ForeColor = FARBE_HIL_V
        ANZ_PZ.BackColor = FARBE_HIL_H

        ANZ_PO.ForeColor = FARBE_HIR_V
        ANZ_PO.BackColor = FARBE_HIR_H

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

    End Sub
#End Region

End Class
