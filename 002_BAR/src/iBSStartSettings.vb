' Runs program startup for the application. It reads the login XML named on the command line and
' validates its parameters, builds the two ODBC connection strings, and resolves the home, library
' and temp directories. It then adds working tables to App.dsiBS, shows the login dialog when
' PROGRAMM is LOGIN, and picks the start form from the KAUSERZ user row and the KAVOR template. It
' also loads the company mapping from KASFIT into BAR_Global, creating the row if it is missing,
' and runs checks before a single Application.Run. The steps depend on each other in order:
' connection strings come before the NLS check and the queries, and all BAR_Global company values
' are set before the company switch and the form start. After the form closes, the login session
' is signed off and the user's BARSTART row is deleted from KAVOR.
Imports System.Data.Odbc
Imports System.IO.Path
Imports System.Threading
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports GL

Public MustInherit Class iBSStartSettings

    ''' <summary>
    ''' Each failed check below leaves Main with Exit Sub, so the process ends before any form runs,
    ''' and no sign-off or KAVOR cleanup happens.
    ''' </summary>
    Public Shared Sub Main()
        ' Stays 0 unless the LOGIN path signs on, so the sign-off at the end runs only after a
        ' real login.
        Dim lngAdanmeld As Long = 0
        Dim MenueDatei As String = ""
        Dim LoginUnsichtbar As Boolean = False
        Dim frmForm As New Form()
        Dim strFrm As String = ""
        Dim odaKAVOR As New OdbcDataAdapter
        Dim dtbKAVOR As New DataTable
        System.Windows.Forms.Application.EnableVisualStyles()
        ' App collects every setting read below and is later handed to the main menu through
        ' AppVar.
        Dim App As New AppVariable("INIT")

        App.dsiBS = New DataSet
        Dim iStatusreturn As Integer = 0

        ' Element 0 of GetCommandLineArgs is the executable path, so arrCMDL(1) is the first real
        ' argument, taken as the path of the login XML.
        Dim arrCMDL() As String = System.Environment.GetCommandLineArgs
        If arrCMDL.Length >= 2 Then
            '**********Login mit allen Infos aus XML laden
            App.LOGIN_XML = arrCMDL(1)
        End If

        '*********Login mit allen Infos aus XML laden
        If GL.GLModule.Lese_LOGIN_XML(arrCMDL, "KA", App.PROGRAMM, App.DBIBS_DSN, App.DBIBS_USER, App.DBIBS_PWD, App.DBIBS_DBTYP, App.KAIBS_DSN, App.KAIBS_USER, App.KAIBS_PWD, App.FIRMA, App.BENUTZER, App.dsiBS) = False Then
            ' When the XML reader returns False, startup ends with this message.
            MessageBox.Show("Fehler beim Lesen der XML-Parameterdatei", "Fehler", MessageBoxButtons.OK)
            Exit Sub
        End If

        '**********Plausibilitätsprüfung aller Parameter
        If App.PROGRAMM = "" Then
            ' Only the first failing check is reported; the order is PROGRAMM, then KAIBS
            ' credentials, then DBIBS credentials.
            MessageBox.Show("Parameter: <PROGRAMM> fehlt", "Fehler", MessageBoxButtons.OK)
            Exit Sub
        ElseIf App.KAIBS_DSN = "" Or App.KAIBS_USER = "" Or App.KAIBS_PWD = "" Then
            MessageBox.Show("Parameter: <XML-Parameterdatei>. [KAIBS-USER/PWD]", "Fehler", MessageBoxButtons.OK)
            Exit Sub
        ElseIf App.DBIBS_DSN = "" Or App.DBIBS_USER = "" Or App.DBIBS_PWD = "" Then
            MessageBox.Show("Parameter: <XML-Parameterdatei>. [DBIBS-USER/PWD]", "Fehler", MessageBoxButtons.OK)
            Exit Sub
        ElseIf App.PROGRAMM.ToUpper = "LOGIN" Then
        ElseIf App.FIRMA < 1 Or App.FIRMA > 999 Then
            MessageBox.Show("Parameter: <XML-Parameterdatei>. [FIRMA]", "Fehler", MessageBoxButtons.OK)
            Exit Sub
        End If

        ' Produces "uid=<user>;dsn=<dsn>;pwd=<pwd>"; both strings must exist before the NLS check
        ' and the connections opened below.
        App.cnnStrgDBIBS = "uid=" & App.DBIBS_USER + ";" & "dsn=" & App.DBIBS_DSN + ";" & "pwd=" & App.DBIBS_PWD
        App.cnnStrgKAIBS = "uid=" & App.KAIBS_USER + ";" & "dsn=" & App.KAIBS_DSN + ";" & "pwd=" & App.KAIBS_PWD

        Dim glb As New GL.telleRioGlobal
        ' A failed check ends startup without a message here.
        If Not glb.NLS_LANG_ok(App.cnnStrgDBIBS, "DBIBS", App.DBIBS_DBTYP) Then
            Exit Sub
        End If

        ' Arguments have the form key:=value, e.g. "benutzer:=ABC" splits into {"benutzer","ABC"};
        ' keys and the value "ja" are compared case-insensitively, and arguments without ":=" (the
        ' executable and the XML path) give one part and are skipped.
        Dim strTrenner() As String = {":="}
        For i As Integer = 0 To arrCMDL.Length - 1
            Dim Teil() = arrCMDL(i).Split(strTrenner, StringSplitOptions.None)
            If Teil.Length > 1 Then
                Select Case Teil(0).ToLower
                    Case "benutzer"
                        ' Runs after the XML was read, so a benutzer argument overrides the
                        ' BENUTZER from the XML.
                        App.BENUTZER = Teil(1)
                    Case "mitdesigner"
                        If Teil(1).ToLower = "ja" Then App.LL_MitDesigner = True
                    Case "xmlmenu"
                        ' The menu file is taken only when given as an absolute path to an
                        ' existing file; anything else is ignored and MenueDatei stays empty.
                        If IO.Path.IsPathRooted(Teil(1)) AndAlso My.Computer.FileSystem.FileExists(Teil(1)) Then
                            MenueDatei = Teil(1)
                        End If
                    Case "loginunsichtbar"
                        If Teil(1).ToLower = "ja" Then LoginUnsichtbar = True
                End Select
            End If
        Next

        ' Without a LOGIN_EINST table all three paths stay empty and the fallbacks below decide
        ' them.
        If App.dsiBS.Tables.Contains("LOGIN_EINST") Then
            For Each tb1 As DataRow In App.dsiBS.Tables("LOGIN_EINST").Rows
                Select Case tb1.Item("ID").ToString.ToUpper()
                    Case "KA_HOME"
                        App.KA_HOME = tb1.Item("WERT").ToString
                        ' KA_HOME must be non-empty and an existing directory; KA_TMP is derived
                        ' as WERT & "\TMP" without checking that this subfolder exists.
                        If App.KA_HOME = "" Or My.Computer.FileSystem.DirectoryExists(App.KA_HOME) = False Then
                            MessageBox.Show("Der Eintrag 'KA_HOME' in der Datei 'LOGIN.XML' ist nicht korrekt.", "iBS - BAR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        Else
                            App.KA_TMP = tb1.Item("WERT").ToString & "\TMP"
                        End If
                    Case "IBS_HOME"
                        ' An empty IBS_HOME value is allowed and leaves the fallback below in
                        ' charge; a non-empty one must exist.
                        If tb1.Item("WERT").ToString <> "" Then
                            If My.Computer.FileSystem.DirectoryExists(tb1.Item("WERT").ToString) = False Then
                                MessageBox.Show("Der Eintrag 'IBS_HOME' in der Datei 'LOGIN.XML' ist nicht korrekt.", "iBS - BAR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            Else
                                App.IBS_HOME = tb1.Item("WERT").ToString
                            End If
                        End If

                    Case "LL_HOME"
                        If tb1.Item("WERT").ToString <> "" Then
                            If My.Computer.FileSystem.DirectoryExists(tb1.Item("WERT").ToString) = False Then
                                ' An invalid LL_HOME only shows a message; startup continues with
                                ' PfadLL_DLL empty, so the fallback path below is used.
                                MessageBox.Show("Der Eintrag 'LL_HOME' (=LL20) in der Datei '" & arrCMDL(1) & "' ist nicht korrekt.", "iBS - BAR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                App.PfadLL_DLL = tb1.Item("WERT").ToString
                                ' The stored path has "LL20" replaced by "LL22" wherever it
                                ' occurs.
                                App.PfadLL_DLL = App.PfadLL_DLL.Replace("LL20", "LL22")
                            End If
                        End If

                End Select

            Next
        End If


        If App.KA_HOME = "" Then
            ' Fallback: takes the executable path up to 6 characters past the first "BAR"; e.g.
            ' "C:\X\BAR_KA\bin\a.exe" has "BAR" at 6, so Mid(…,1,12) gives "C:\X\BAR_KA\". If
            ' "BAR" is absent, KA_HOME stays empty.
            Dim vorkomment As Integer = InStr(Application.ExecutablePath.ToUpper, "BAR")
            If vorkomment > 0 Then
                App.KA_HOME = Mid(Application.ExecutablePath, 1, vorkomment + 6)
            End If
        End If


        '****IBS-PRG: Home-Verzeichnis von IBS ausgeben
        If App.IBS_HOME = "" Then
            ' Builds drive root plus "IBS"; e.g. KA_HOME "C:\X\BAR_KA\" gives root "C:\" and
            ' IBS_HOME "C:\IBS". A root without a trailing backslash gets one first.
            If App.KA_HOME <> "" Then
                App.IBS_HOME = GetPathRoot(App.KA_HOME)
                If Mid(App.IBS_HOME, App.IBS_HOME.Length, 1) <> "\" Then
                    App.IBS_HOME &= "\"
                End If
                App.IBS_HOME &= "IBS"
            Else
                App.IBS_HOME = "I:\IBS"
            End If
        End If

        '****Pfad für LL Ausgabe
        If App.PfadLL_DLL = "" Then
            ' Used only when neither LL_HOME nor an earlier step set the path; it is derived from
            ' IBS_HOME.
            App.PfadLL_DLL = iBSSubs.Pfad_ohne_IBS_ModAllg(App.IBS_HOME) + "\DOTNET\LL27"
        End If

        Dim FND As Boolean = True
        ' "\SP004" is appended in every case, whether the path came from LL_HOME or from the
        ' fallback.
        App.PfadLL_DLL &= "\SP004"
        ' A failed check leaves PATH unchanged; otherwise the folder is put first in this
        ' process's PATH so libraries loaded from it are found.
        If GL.GLModule.CheckPfadLLDLL(App.PfadLL_DLL, False) = False Then

            '****ggf. Pfad in PATH setzen
        ElseIf App.PfadLL_DLL.Trim <> "" Then
            Dim path As String = System.Environment.GetEnvironmentVariable("path")
            ' The Contains test works on substrings, so a longer PATH entry that includes this
            ' folder also counts as present.
            If App.PfadLL_DLL <> "" AndAlso Not path.Contains(App.PfadLL_DLL) Then
                path = App.PfadLL_DLL & ";" & path
                System.Environment.SetEnvironmentVariable("path", path)
            End If
        End If


        '***Tabelle PGM anlegen - aus KAVOR 
        Dim tblPGM As New DataTable("PGM")
        tblPGM.Columns.Add("NAME", GetType(String))
        tblPGM.Columns.Add("BEZ", GetType(String))
        App.dsiBS.Tables.Add(tblPGM)

        '***Tabelle AKTIVEPGM anlegen - aktive Programme
        Dim tblAKTIVEPGM As New DataTable("AKTIVEPGM")
        tblAKTIVEPGM.Columns.Add("NAME", GetType(String))
        ' Typed Object so the columns can hold a form and a menu item reference per active
        ' program.
        tblAKTIVEPGM.Columns.Add("FORM", GetType(Object))
        tblAKTIVEPGM.Columns.Add("MENUITEM", GetType(Object))
        App.dsiBS.Tables.Add(tblAKTIVEPGM)

        '***Tabelle BGWAktion anlegen
        Dim tblBGWAktion As New DataTable("BGWAktion")
        tblBGWAktion.Columns.Add("LFDNR", GetType(Integer))
        tblBGWAktion.Columns("LFDNR").AutoIncrement = True
        ' BGWAktion numbers its first row 0, while ListeVDaten below starts at 1.
        tblBGWAktion.Columns("LFDNR").AutoIncrementSeed = 0
        tblBGWAktion.Columns("LFDNR").AutoIncrementStep = 1


        tblBGWAktion.Columns.Add("DATUMZEIT", GetType(Date))
        tblBGWAktion.Columns.Add("PGM", GetType(String))
        tblBGWAktion.Columns.Add("AKTIV", GetType(Boolean))
        tblBGWAktion.Columns.Add("AKTION", GetType(String))
        tblBGWAktion.Columns.Add("ZUSATZ", GetType(String))
        tblBGWAktion.Columns.Add("RESULT", GetType(String))
        App.dsiBS.Tables.Add(tblBGWAktion)

        Dim tblListeVDaten As New DataTable("ListeVDaten")
        tblListeVDaten.Columns.Add("LFDNR", GetType(Integer))
        tblListeVDaten.Columns("LFDNR").AutoIncrement = True
        tblListeVDaten.Columns("LFDNR").AutoIncrementSeed = 1
        tblListeVDaten.Columns("LFDNR").AutoIncrementStep = 1
        tblListeVDaten.Columns.Add("PFAD", GetType(String))
        App.dsiBS.Tables.Add(tblListeVDaten)

        ' Cancel in the login dialog ends startup; LoginUnsichtbar only keeps the dialog out of
        ' the taskbar, it is still shown.
        If App.PROGRAMM.ToUpper = "LOGIN" Then
            Dim DLG As New iBSLOGIN
            If LoginUnsichtbar = True Then
                DLG.ShowInTaskbar = False
            End If
            If DLG.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            ' The returned id is kept for the sign-off after the UI ends.
            lngAdanmeld = VerwalteADANMELD.telleRioAnmeldung()
        Else
            ' Programs started directly by name run without the menu program.
            GL.iBSVariable.GLDLLVar.MitMenueProgramm = False
        End If

        '***** Verbindungen erstellen
        Dim cnnDBIBS As New System.Data.Odbc.OdbcConnection
        Dim cnnKAIBS As New System.Data.Odbc.OdbcConnection

        ' If DBIBS fails to open, KAIBS is not tried and startup ends; both connections stay open
        ' for the rest of Main, and KAIBS is reused by the cleanup at the end.
        Try
            cnnDBIBS.ConnectionString = App.cnnStrgDBIBS
            cnnDBIBS.Open()
            cnnKAIBS.ConnectionString = App.cnnStrgKAIBS
            cnnKAIBS.Open()
        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        Dim DAKAUSERZ As New System.Data.Odbc.OdbcDataAdapter
        Dim DTKAUSERZ As New DataTable
        Dim daKASFIT As New OdbcDataAdapter
        Dim dtKASFIT As New DataTable
        Dim comKASFIT As New OdbcCommandBuilder
        Dim daKVFRM As New OdbcDataAdapter
        Dim dtKVFRM As New DataTable
        ' frmForm has a default, but strFrm stays empty until the user lookup sets it, and the
        ' launch below switches on strFrm.
        frmForm = KABPR111            'Standard
        Dim strDrvor As String = ""

        Dim comKAVOR As New System.Data.Odbc.OdbcCommand
        comKAVOR.Parameters.Clear()

        Try  '***KAVOR: Drehvorlage
            comKAVOR.Connection = cnnKAIBS
            ' ODBC parameters are positional, so the Add order must match the order of the ?
            ' marks.
            comKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            comKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "MENUE"
            comKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "firma"
            comKAVOR.CommandType = CommandType.Text
            odaKAVOR.SelectCommand = comKAVOR
            dtbKAVOR.Clear()
            odaKAVOR.Fill(dtbKAVOR)
            Try
                ' With no matching row, Rows(0) throws and DRVOR falls back to empty, which
                ' disables the ALF check below.
                strDrvor = iBSStr(dtbKAVOR.Rows(0).Item("DRVOR")).Trim
            Catch ex As Exception
                strDrvor = ""
            End Try

        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            ' A failing KAVOR query ends startup, unlike a failing user lookup below.
            Exit Sub
        Finally
            comKAVOR.Dispose()
        End Try

        Dim comKAUSERZ As New System.Data.Odbc.OdbcCommand
        comKAUSERZ.Parameters.Clear()

        Try '***KAUSERZ: Login durchführen
            comKAUSERZ.Connection = cnnKAIBS
            comKAUSERZ.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
            comKAUSERZ.Parameters.Add("BENUTZER", OdbcType.Char).Value = App.BENUTZER
            comKAUSERZ.CommandType = CommandType.Text
            DAKAUSERZ.SelectCommand = comKAUSERZ
            DTKAUSERZ.Clear()

            DAKAUSERZ.Fill(DTKAUSERZ)
            ' No user row selects KABPR111. With a row, the checks below run in order and each
            ' later match overrides earlier ones, so CB_PFO wins over all.
            If DTKAUSERZ.Rows.Count = 0 Then
                frmForm = KABPR111
                strFrm = "KABPR111"
            Else
                ' Every flag below is read from this DATEN text through GetItemID and counts as
                ' set only when it trims to "T".
                Dim strDaten As String = iBSStr(DTKAUSERZ.Rows(0).Item("DATEN")).Trim
                If strDaten = "" Then
                    frmForm = KABPR111
                    strFrm = "KABPR111"
                End If
                ' KABRK300 needs ALF set in the template and CB_ALF set for the user.
                If iBSStr(GetItemID(strDrvor, "ALF")).Trim = "T" Then
                    If iBSStr(GetItemID(strDaten, "CB_ALF")).Trim = "T" Then
                        frmForm = KABRK300
                        strFrm = "KABRK300"
                    End If
                End If

                ' An empty CB_BAR leaves the current choice; e.g. CB_ALF and CB_BAR both "T" with
                ' ALF enabled ends at KABPR111.
                If iBSStr(GetItemID(strDaten, "CB_BAR")).Trim = "" Then
                Else
                    If iBSStr(GetItemID(strDaten, "CB_BAR")).Trim = "T" Then
                        frmForm = KABPR111
                        strFrm = "KABPR111"
                    End If
                End If

                ' If DATEN is non-empty but no flag is set, strFrm stays empty and the LOGIN
                ' launch below shows the undefined-call-type message.
                If iBSStr(GetItemID(strDaten, "CB_HOE")).Trim = "T" Then
                    frmForm = iBSMENU
                    strFrm = "PRIVITO"
                End If

                If iBSStr(GetItemID(strDaten, "CB_PFO")).Trim = "T" Then
                    frmForm = QUICKY
                    strFrm = "QUICKY"
                End If
                If iBSStr(GetItemID(strDaten, "UPB_PAK")).Trim = "T" Then
                    ' Set from every user row, so a missing UPB_PAK flag means False.
                    BAR_Global.UPB_PAK = True
                Else
                    BAR_Global.UPB_PAK = False
                End If

            End If

        Catch ex As Exception
            ' A failing user lookup is only reported; startup continues with the default form.
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            comKAUSERZ.Dispose()
        End Try

        Dim cmdKASFIT As New OdbcCommand

        Try
            cmdKASFIT.Connection = cnnKAIBS
            cmdKASFIT.CommandText = "SELECT * FROM KASFIT WHERE FIRMA = ? "
            cmdKASFIT.Parameters.Add("FIRMA", OdbcType.Int).Value = App.FIRMA
            cmdKASFIT.CommandType = CommandType.Text
            daKASFIT.SelectCommand = cmdKASFIT
            daKASFIT.Fill(dtKASFIT)

            ' With no KASFIT row for this company, a new row maps each listed *_FIRMA column to
            ' App.FIRMA and sets the currency sign.
            If dtKASFIT.Rows.Count = 0 Then
                Dim newKASFIT As DataRow = dtKASFIT.NewRow
                Try
                    newKASFIT("FIRMA") = App.FIRMA

                    newKASFIT("FA_FIRMA") = App.FIRMA
                    newKASFIT("ST_FIRMA") = App.FIRMA
                    newKASFIT("PA_FIRMA") = App.FIRMA
                    newKASFIT("KA_FIRMA") = App.FIRMA
                    newKASFIT("KT_FIRMA") = App.FIRMA
                    newKASFIT("PA_FIRMA") = App.FIRMA
                    newKASFIT("MA_FIRMA") = App.FIRMA
                    newKASFIT("GE_FIRMA") = App.FIRMA

                    newKASFIT("LO_FIRMA") = App.FIRMA
                    newKASFIT("TL_FIRMA") = App.FIRMA
                    newKASFIT("EH_FIRMA") = App.FIRMA
                    newKASFIT("ZB_FIRMA") = App.FIRMA
                    newKASFIT("US_FIRMA") = App.FIRMA

                    newKASFIT("SD_FIRMA") = App.FIRMA

                    newKASFIT("GW_FIRMA") = App.FIRMA
                    newKASFIT("UV_FIRMA") = App.FIRMA
                    newKASFIT("PR_FIRMA") = App.FIRMA

                    newKASFIT("KUERZEL_EURO") = "€"
                    dtKASFIT.Rows.Add(newKASFIT)
                    Try

                        ' The command builder derives insert, update and delete statements from
                        ' the SELECT; passing True names the parameters after the columns.
                        comKASFIT = New OdbcCommandBuilder(daKASFIT) '***Command erstellen
                        '***Command zuweisen
                        daKASFIT.InsertCommand = comKASFIT.GetInsertCommand(True)
                        daKASFIT.UpdateCommand = comKASFIT.GetUpdateCommand(True)
                        daKASFIT.DeleteCommand = comKASFIT.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    Finally

                    End Try

                    Try
                        ' An error from Update is caught without a message; the BAR_Global values
                        ' below are still taken from App.FIRMA.
                        daKASFIT.Update(dtKASFIT)
                    Catch ex As Exception
                    End Try

                Catch ex As Exception
                    MessageBox.Show("Fehler beim Anlegen des Firmentabellensatzes!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                BAR_Global.PR_FIRMA = App.FIRMA
                BAR_Global.SD_FIRMA = App.FIRMA
                BAR_Global.MA_FIRMA = App.FIRMA
                BAR_Global.KT_FIRMA = App.FIRMA
                BAR_Global.FA_FIRMA = App.FIRMA
                BAR_Global.US_FIRMA = App.FIRMA
                BAR_Global.EH_FIRMA = App.FIRMA
                BAR_Global.ZB_FIRMA = App.FIRMA
                BAR_Global.PA_FIRMA = App.FIRMA
                BAR_Global.KA_FIRMA = App.FIRMA
                BAR_Global.MA_FIRMA = App.FIRMA
                BAR_Global.GE_FIRMA = App.FIRMA
                BAR_Global.LO_FIRMA = App.FIRMA
                BAR_Global.TL_FIRMA = App.FIRMA
                BAR_Global.GW_FIRMA = App.FIRMA
                BAR_Global.ST_FIRMA = App.FIRMA
                BAR_Global.UV_FIRMA = App.FIRMA

                ' The currency sign comes from the new row built above, so it matches what was
                ' inserted.
                BAR_Global.Kürzel_WE = newKASFIT("KUERZEL_EURO")
            Else
                ' An existing row supplies each company number through iBSInt.
                BAR_Global.PR_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("PR_FIRMA"))
                BAR_Global.SD_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("SD_FIRMA"))
                BAR_Global.MA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("MA_FIRMA"))
                BAR_Global.KT_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("KT_FIRMA"))
                BAR_Global.FA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("FA_FIRMA"))
                BAR_Global.US_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("US_FIRMA"))

                BAR_Global.EH_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("EH_FIRMA"))
                BAR_Global.ZB_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("ZB_FIRMA"))
                BAR_Global.PA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("PA_FIRMA"))
                BAR_Global.KA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("KA_FIRMA"))
                BAR_Global.MA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("MA_FIRMA"))
                BAR_Global.GE_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("GE_FIRMA"))
                BAR_Global.LO_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("LO_FIRMA"))
                BAR_Global.TL_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("TL_FIRMA"))

                BAR_Global.GW_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("GW_FIRMA"))
                BAR_Global.ST_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("ST_FIRMA"))
                BAR_Global.UV_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("UV_FIRMA"))

                BAR_Global.Kürzel_WE = iBSStr(dtKASFIT.Rows(0).Item("KUERZEL_EURO")).Trim
            End If

            ' For US_FIRMA 19, GLOBAL rows with SL_UST > 0 are looked up on DBIBS; with none,
            ' US_FIRMA falls back, e.g. from 19 to 5 when App.FIRMA is 5.
            If BAR_Global.US_FIRMA = 19 Then

                Dim cmdGLSL_UST As New System.Data.Odbc.OdbcCommand
                Try
                    cmdGLSL_UST.Parameters.Clear()
                    cmdGLSL_UST.Connection = cnnDBIBS
                    cmdGLSL_UST.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST > ?"
                    cmdGLSL_UST.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.US_FIRMA
                    cmdGLSL_UST.Parameters.Add("GRP", OdbcType.Char).Value = "GLOBAL"
                    cmdGLSL_UST.Parameters.Add("SL_UST", OdbcType.Int).Value = 0
                    cmdGLSL_UST.CommandType = System.Data.CommandType.Text
                    daKVFRM.SelectCommand = cmdGLSL_UST
                    dtKVFRM = New DataTable
                    daKVFRM.Fill(dtKVFRM)
                    If dtKVFRM.Rows.Count = 0 Then

                        BAR_Global.US_FIRMA = App.FIRMA

                    End If
                Catch ex As Exception
                    Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
                    ' A failure in this query ends startup, while a failure reading KASFIT is only
                    ' reported.
                    Exit Sub
                Finally
                    cmdGLSL_UST.Dispose()
                End Try

            End If

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            cmdKASFIT.Dispose()
        End Try

        ' The first existing directory in this fixed order wins, and TMPDIR always ends with a
        ' backslash.
        If IO.Directory.Exists("I:\DOTNET\IBSBAR\TMP") = True Then
            BAR_Global.TMPDIR = "I:\DOTNET\IBSBAR\TMP\"
        ElseIf IO.Directory.Exists("C:\DOTNET\IBSBAR\TMP") = True Then
            BAR_Global.TMPDIR = "C:\DOTNET\IBSBAR\TMP\"
        ElseIf IO.Directory.Exists("H:\DOTNET\IBSBAR\TMP") = True Then
            BAR_Global.TMPDIR = "H:\DOTNET\IBSBAR\TMP\"
        ElseIf IO.Directory.Exists("K:\DOTNET\IBSBAR\TMP") = True Then
            BAR_Global.TMPDIR = "K:\DOTNET\IBSBAR\TMP\"
        ElseIf IO.Directory.Exists("N:\DOTNET\IBSBAR\TMP") = True Then
            BAR_Global.TMPDIR = "N:\DOTNET\IBSBAR\TMP\"
        ElseIf IO.Directory.Exists("U:\DOTNET\IBSBAR\TMP") = True Then
            BAR_Global.TMPDIR = "U:\DOTNET\IBSBAR\TMP\"
        ElseIf IO.Directory.Exists("W:\DOTNET\IBSBAR\TMP") = True Then
            BAR_Global.TMPDIR = "W:\DOTNET\IBSBAR\TMP\"
        ElseIf IO.Directory.Exists("C:\IBS\DOTNET\IBSBAR\TMP") = True Then
            BAR_Global.TMPDIR = "C:\IBS\DOTNET\IBSBAR\TMP\"

        ElseIf IO.Directory.Exists("I:\IBS\KA\TMP") = True Then
            BAR_Global.TMPDIR = "I:\IBS\KA\TMP\"
        ElseIf IO.Directory.Exists("C:\IBS\KA\TMP") = True Then
            BAR_Global.TMPDIR = "C:\IBS\KA\TMP\"
        ElseIf IO.Directory.Exists("H:\IBS\KA\TMP") = True Then
            BAR_Global.TMPDIR = "H:\IBS\KA\TMP\"
        ElseIf IO.Directory.Exists("K:\IBS\KA\TMP") = True Then
            BAR_Global.TMPDIR = "K:\IBS\KA\TMP\"
        ElseIf IO.Directory.Exists("N:\IBS\KA\TMP") = True Then
            BAR_Global.TMPDIR = "N:\IBS\KA\TMP\"
        ElseIf IO.Directory.Exists("U:\IBS\KA\TMP") = True Then
            BAR_Global.TMPDIR = "U:\IBS\KA\TMP\"
        ElseIf IO.Directory.Exists("W:\IBS\KA\TMP") = True Then
            BAR_Global.TMPDIR = "W:\IBS\KA\TMP\"

        ElseIf IO.Directory.Exists("C:\BAU\TMP") = True Then
            BAR_Global.TMPDIR = "C:\BAU\TMP\"
        Else
            ' When none exists, only this message is shown and startup continues with TMPDIR
            ' unchanged.
            MessageBox.Show("Das 'TMP' Verzeichnis [durchsucht: C,I,H,K,N,U,W] wurde nicht gefunden!", "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Dim StartKlasse As New iBSStartKlasse
        ' CheckDB runs and is followed by a one-second pause before continuing.
        StartKlasse.CheckDB()
        Thread.Sleep(1000)

        '*****Modifizierung der Menu-Datei
        If MenueDatei <> "" Then
            ' The menu file from the xmlmenu argument replaces App.MENNAME only when one was
            ' accepted above.
            App.MENNAME = MenueDatei
        End If

        Dim dbz As New DB_Zugriff
        dbz.GET_ADGLDaten(iStatusreturn)

        ' The status is read from iStatusreturn after the call; a negative value ends startup.
        If iStatusreturn < 0 Then Exit Sub

        '**********Farbdefinitionen erzeugen
        Dim AppFarben As New AppFarben("STARTSETTINGS")

        Try
            Dim frm As New UebersetzeInfragistics
        Catch ex As Exception
            ' An error while constructing this object is shown and startup continues.
            MessageBox.Show(ex.Message)
        End Try
        ' ###  Test auf Layoutverwaltung
        Dim cnnDBGrid As New OdbcConnection(App.cnnStrgDBIBS)
        Dim commonDBGrid As New OdbcCommand
        Try
            cnnDBGrid.Open()
            commonDBGrid.Connection = cnnDBGrid
            commonDBGrid.CommandText = "SELECT COUNT(*) FROM GLCFG_GRID"
            commonDBGrid.CommandType = CommandType.Text

            commonDBGrid.ExecuteScalar()

            App.LayoutVerwalten = True
        Catch ex As Exception
            App.LayoutVerwalten = False
        Finally
            commonDBGrid.Dispose()
            ' The probe connection is closed and disposed whether or not the query succeeded.
            If cnnDBGrid IsNot Nothing Then
                If cnnDBGrid.State = ConnectionState.Open Then cnnDBGrid.Close()
                cnnDBGrid.Dispose()
            End If

        End Try

        CreateTables()

        '*****Archiv-Tabellen prüfen
        If GL.iBSVariable.GLDLLVar.KundenKuerzel = "SOLDEVEL" Or GL.iBSVariable.GLDLLVar.KundenKuerzel = "OAT" Then
            CheckArchivSystem(True)
        End If
        StartKlasse.CheckArchivSystem()

        ' Runs after every BAR_Global company number has been set above.
        iBSFirmenWechsel.FirmenWechsel_AusStartSettings()


        ' Application.Run blocks until the form closes, so sign-off and the KAVOR cleanup run only
        ' after the UI ends. strFrm "PRIVITO" falls into the Else branch, which creates a new
        ' iBSMENU.
        If App.PROGRAMM.ToUpper = "LOGIN" Then
            ' KABPR111 and KABRK300 run the form instance chosen during the user lookup.
            If strFrm = "KABPR111" Then
                Application.Run(frmForm)
            ElseIf strFrm = "KABRK300" Then
                Application.Run(frmForm)
            ElseIf strFrm = "QUICKY" Then

                frmForm = QUICKY
                ' Shown in the taskbar from the start, as a screen started by name is: QUICKY sets it
                ' in its Load, and under Mono that change of the window raises Load a second time.
                QUICKY.ShowInTaskbar = True
                Application.Run(QUICKY)
            ElseIf strFrm = "" Then
                ' With no call type chosen, only this message is shown; Main continues to sign-off
                ' and cleanup.
                MessageBox.Show("Der Aufruftyp [BAR_ALF] ist nicht definiert.", "BAR", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Else
                ' This branch creates a fresh menu instance and registers it in App.MENU and
                ' AppVar before running it.
                Dim MainMENU As New iBSMENU
                App.MENU = MainMENU
                MainMENU.AppVar = App

                Application.Run(MainMENU)
            End If
        Else
            If App.PROGRAMM <> "" Then

                ' Builds a type name from the assembly name and the uppercase PROGRAMM; e.g.
                ' assembly "BAR" with "kabpr111" gives "BAR.KABPR111", which Type.GetType looks up
                ' without an assembly qualifier.
                Dim pTypname As String = My.Application.Info.AssemblyName & "." & UCase(App.PROGRAMM)

                Dim pTyp As Type = Type.GetType(pTypname)
                If pTyp Is Nothing Then
                    ' Names starting with DR or GL get a second lookup; a type still missing ends
                    ' startup before the KAVOR cleanup.
                    If App.PROGRAMM.ToUpper.StartsWith("DR") OrElse App.PROGRAMM.ToUpper.StartsWith("GL") Then
                        pTyp = ProgrammAusGLModule(App.PROGRAMM)
                    End If
                    If pTyp Is Nothing Then
                        MessageBox.Show("Programm [" & App.PROGRAMM & "] fehlt.", "BAR", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If


                Dim ConstDialog As ConstructorInfo
                ' The form needs a parameterless constructor; without one, ConstDialog is Nothing
                ' and the Invoke below throws into the Catch.
                ConstDialog = pTyp.GetConstructor(Type.EmptyTypes)
                Try

                    ' The constructed object must be an iBSForm; any other type fails the
                    ' conversion and is reported by the Catch.
                    Dim iBSForm2 As CYLARIA.ENTW.iBS.iBSForm = ConstDialog.Invoke(Type.EmptyTypes)

                    iBSForm2.ShowInTaskbar = True
                    Application.Run(iBSForm2)
                Catch ex As Exception
                    MessageBox.Show("Application.Run" & vbCrLf & ex.Message)
                End Try


            End If
        End If

        '***Abmelden
        If lngAdanmeld > 0 Then
            ' Runs only when the login above returned a positive id.
            VerwalteADANMELD.telleRioAbmeldung(lngAdanmeld)
        End If

        ' Reuses comKAVOR on the still-open KAIBS connection to delete this user's BARSTART row;
        ' any error is ignored, so Main ends either way.
        Try
            comKAVOR.Connection = cnnKAIBS
            comKAVOR.Parameters.Clear()
            comKAVOR.CommandText = "DELETE FROM KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
            comKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = App.BENUTZER
            comKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BARSTART"
            comKAVOR.CommandType = CommandType.Text
            comKAVOR.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            comKAVOR.Dispose()
        End Try

    End Sub

End Class
