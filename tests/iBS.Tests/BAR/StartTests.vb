Imports System.Data.Odbc
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Xunit

' BAR's start (iBSStartSettings.Main, PROGRAMM=LOGIN): iBSLOGIN.Pruefen_Benutzer reads the user's
' ADUSER row and signs on only if iBS_PassWort.KlarCode accepts the typed password.
Public Class StartTests

    Private Const CnnDBIBS As String = "uid=DBIBS;dsn=DBIBS;pwd=ibs"
    Private Const CnnKAIBS As String = "uid=KAIBS;dsn=KAIBS;pwd=ibs"
    Private Const F As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    Private Shared Function GespeichertesPasswort(ByVal benutzer As String) As String
        Using cnn As New OdbcConnection(CnnDBIBS), cmd As New OdbcCommand("SELECT PASSWORT FROM ADUSER WHERE BENUTZER = ?", cnn)
            cnn.Open()
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = benutzer
            Return cmd.ExecuteScalar().ToString.TrimEnd
        End Using
    End Function

    Private Shared Function Abfrage(cnn As String, sql As String, ParamArray werte() As Object) As DataTable
        Dim dt As New DataTable
        Using da As New OdbcDataAdapter(sql, cnn)
            For Each w In werte
                da.SelectCommand.Parameters.AddWithValue("P", w)
            Next
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Private Shared Sub Sql(cnn As String, sql As String, ParamArray werte() As Object)
        Using con As New OdbcConnection(cnn), cmd As New OdbcCommand(sql, con)
            For Each w In werte
                cmd.Parameters.AddWithValue("P", w)
            Next
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Teil(obj As Object, name As String) As Object
        Dim p = obj.GetType().GetProperty(name, F)
        If p IsNot Nothing Then Return p.GetValue(obj)
        Return obj.GetType().GetField(name, F).GetValue(obj)
    End Function

    ''' <summary>What Main reads from the sample login XML before it shows the login dialog.</summary>
    Private Shared Function LoginXml() As BAR.AppVariable
        Dim App As New BAR.AppVariable("INIT")
        App.dsiBS = New DataSet
        App.PROGRAMM = "LOGIN"
        App.DBIBS_DSN = "DBIBS" : App.DBIBS_USER = "DBIBS" : App.DBIBS_PWD = "ibs" : App.DBIBS_DBTYP = "ORACLE"
        App.KAIBS_DSN = "KAIBS" : App.KAIBS_USER = "KAIBS" : App.KAIBS_PWD = "ibs"
        App.BENUTZER = "IBS"
        App.FIRMA = 0
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = True
        Return App
    End Function

    ''' <summary>The button that answers ASK dialogs (F1 is the first, F2 the second).</summary>
    Private Shared Antwort As String = "F1"

    ''' <summary>
    ''' Runs the steps on the UI loop one after the other; message boxes and ASK dialogs that open
    ''' meanwhile are answered with OK (their texts are kept in meldungen).
    ''' </summary>
    ''' <summary>Runs a tick on the UI thread every few milliseconds, posted through a control. A Windows
    ''' Forms timer does not do under Mono: it skips a timer whose tick still runs (a dialog opened in
    ''' the tick stays unanswered), and an exception that leaves a nested dialog loop keeps that loop's
    ''' closed form as the thread's main form, so that no timer of the thread fires again.</summary>
    Private NotInheritable Class Takt
        Implements IDisposable
        Private ReadOnly anstoss As New Control
        Private ReadOnly uhr As Threading.Timer
        Private laeuft As Boolean = True, gepostet As Boolean

        Public Sub New(intervall As Integer, tick As Action)
            anstoss.CreateControl()
            uhr = New Threading.Timer(Sub()
                                          SyncLock anstoss
                                              If Not laeuft OrElse gepostet Then Return
                                              gepostet = True
                                              anstoss.BeginInvoke(New Action(Sub()
                                                                                 gepostet = False
                                                                                 If laeuft Then tick()
                                                                             End Sub))
                                          End SyncLock
                                      End Sub, Nothing, intervall, intervall)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            SyncLock anstoss
                laeuft = False
                uhr.Dispose()
            End SyncLock
            anstoss.Dispose()
        End Sub
    End Class

    Private Shared Sub Schritte(meldungen As List(Of String), ParamArray schritte() As Action)
        Dim offen As New Queue(Of Action)(schritte)
        Dim ende = Now.AddSeconds(60)
        Dim anstoss As New Control
        anstoss.CreateControl()
        Dim warten As Integer = 0
        Using t As New Takt(300,
                Sub()
                    ' ASKMESS last: a MessageBox its answer opened (L_SETZE_VG's error) lies over it.
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).OrderBy(Function(x) x.Name = "ASKMESS").ToList
                        If Now > ende Then
                            Exit For
                        ElseIf frm.GetType().Name = "MessageBoxForm" Then
                            meldungen.Add(CStr(frm.GetType().GetField("msgbox_text", F).GetValue(frm)))
                            frm.DialogResult = DialogResult.OK
                            Return
                        ElseIf frm.Name = "ASKMESS" Then
                            meldungen.Add(CStr(Type.GetType("BAR.BAR_Global, BAR").GetField("ASKText").GetValue(Nothing)))
                            ' Posted, not clicked here, so that the tick has ended when a dialog the
                            ' answer opens is to be answered.
                            Dim taste = Teil(frm, Antwort)
                            anstoss.BeginInvoke(Sub() taste.PerformClick())
                            Return
                        End If
                    Next
                    If Now > ende Then
                        offen.Clear()
                    ElseIf Application.OpenForms.Cast(Of Form).Any(Function(x) x.Modal AndAlso Not x.IsDisposed) Then
                        ' A dialog counts from its start on: one still loading is not yet visible.
                        Return
                    End If
                    ' The innermost modal loop's dialog answered and closed (an ASKMESS) while that loop has not yet
                    ' returned: a step posted now would run inside it. It waits, up to 10 ticks; this empty message
                    ' lets the loop end.
                    If warten < 10 AndAlso B03Tests.DialogZu() Then
                        warten += 1
                        anstoss.BeginInvoke(New Action(Sub()
                                                       End Sub))
                        Return
                    End If
                    warten = 0
                    ' The end is asked for on every tick until the loop ends: a screen that disposed
                    ' itself inside its dialog (Mono) can leave a loop that takes the first request.
                    If offen.Count > 0 Then
                        anstoss.BeginInvoke(offen.Dequeue())
                    Else
                        Application.ExitThread()
                    End If
                End Sub)
            Application.Run()
        End Using
        anstoss.Dispose()
    End Sub

    ' ---- BAR.exe as the README starts it, in its own process on the test's X display ----

    <StructLayout(LayoutKind.Explicit, Size:=192)>
    Private Structure XEvent
        <FieldOffset(0)> Public Typ As Integer
        <FieldOffset(24)> Public Display As IntPtr
        <FieldOffset(32)> Public Window As IntPtr
        <FieldOffset(40)> Public Root As IntPtr     ' ClientMessage: message_type
        <FieldOffset(48)> Public Format As Integer  ' ClientMessage: format
        <FieldOffset(56)> Public Data0 As IntPtr    ' ClientMessage: data.l(0)
        <FieldOffset(84)> Public Keycode As Integer
        <FieldOffset(88)> Public SameScreen As Integer
    End Structure

    <DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XCloseDisplay(d As IntPtr) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XDefaultRootWindow(d As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XQueryTree(d As IntPtr, w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef n As Integer) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XFetchName(d As IntPtr, w As IntPtr, ByRef name As IntPtr) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XFree(p As IntPtr) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XInternAtom(d As IntPtr, name As String, onlyIfExists As Boolean) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XKeysymToKeycode(d As IntPtr, keysym As IntPtr) As Byte
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XSendEvent(d As IntPtr, w As IntPtr, propagate As Boolean, mask As IntPtr, ByRef ev As XEvent) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XFlush(d As IntPtr) As Integer
    End Function
    Private Delegate Function XFehler(d As IntPtr, e As IntPtr) As Integer
    <DllImport("libX11.so.6")> Private Shared Function XSetErrorHandler(h As XFehler) As IntPtr
    End Function
    ' A window the program closed meanwhile is no error of the test (Xlib would end the process).
    Private Shared ReadOnly Uebergehen As XFehler = Function(d, e) 0

    ''' <summary>
    ''' BAR.exe run with a copy of the sample login XML (PROGRAMM and BENUTZER as given), watched
    ''' through the X display the tests run on.
    ''' </summary>
    Private Class BarProzess
        Implements IDisposable
        Public ReadOnly Titel As New List(Of String)
        Public ReadOnly Prozess As Process
        Private ReadOnly dpy As IntPtr

        Public Sub New(programm As String, benutzer As String)
            Dim bin = AppDomain.CurrentDomain.BaseDirectory
            Dim xml = File.ReadAllText(Path.Combine(bin, "..", "..", "..", "..", "..", "db", "out", "LOGIN.XML"))
            xml = xml.Replace("<PROGRAMM>LOGIN</PROGRAMM>", "<PROGRAMM>" & programm & "</PROGRAMM>").Replace("<BENUTZER>IBS</BENUTZER>", "<BENUTZER>" & benutzer & "</BENUTZER>")
            Dim datei = Path.Combine(Path.GetTempPath(), "STARTTEST.XML")
            File.WriteAllText(datei, xml)
            dpy = XOpenDisplay(IntPtr.Zero)
            XSetErrorHandler(Uebergehen)
            Prozess = Process.Start(New ProcessStartInfo("mono", "BAR.exe """ & datei & """") With {.WorkingDirectory = bin, .UseShellExecute = False})
        End Sub

        ''' <summary>Top-level windows with a title, as (window, title).</summary>
        Public Function Fenster() As List(Of KeyValuePair(Of IntPtr, String))
            Dim liste As New List(Of KeyValuePair(Of IntPtr, String))
            Dim r, p, kinder As IntPtr, n As Integer
            XQueryTree(dpy, XDefaultRootWindow(dpy), r, p, kinder, n)
            For i = 0 To n - 1
                Dim w = Marshal.ReadIntPtr(kinder, i * IntPtr.Size), name As IntPtr
                If XFetchName(dpy, w, name) <> 0 AndAlso name <> IntPtr.Zero Then
                    Dim bytes As New List(Of Byte)
                    Do While Marshal.ReadByte(name, bytes.Count) <> 0
                        bytes.Add(Marshal.ReadByte(name, bytes.Count))
                    Loop
                    XFree(name)
                    Dim t = Text.Encoding.UTF8.GetString(bytes.ToArray)
                    If t <> "mono" Then liste.Add(New KeyValuePair(Of IntPtr, String)(w, t))
                End If
            Next
            If kinder <> IntPtr.Zero Then XFree(kinder)
            Return liste
        End Function

        ''' <summary>Presses a key (X keysym: &amp;HFF0D Return, &amp;HFF1B Escape, &amp;HFFBE F1, &amp;HFFC5 F8) in the window.</summary>
        Public Sub Taste(w As IntPtr, keysym As Integer)
            For Each typ In {2, 3}
                Dim ev As New XEvent With {.Typ = typ, .Display = dpy, .Window = w, .Root = XDefaultRootWindow(dpy), .SameScreen = 1, .Keycode = XKeysymToKeycode(dpy, New IntPtr(keysym))}
                XSendEvent(dpy, w, True, New IntPtr(If(typ = 2, 1, 2)), ev)
            Next
            XFlush(dpy)
        End Sub

        ''' <summary>Closes the window as its title bar's close button does (WM_DELETE_WINDOW).</summary>
        Public Sub Schliessen(w As IntPtr)
            Dim ev As New XEvent With {.Typ = 33, .Display = dpy, .Window = w, .Root = XInternAtom(dpy, "WM_PROTOCOLS", False), .Format = 32, .Data0 = XInternAtom(dpy, "WM_DELETE_WINDOW", False)}
            XSendEvent(dpy, w, False, IntPtr.Zero, ev)
            XFlush(dpy)
        End Sub

        ''' <summary>
        ''' Every half second: keeps new titles, answers the program's notices (ASK with F1,
        ''' message boxes with Return) and hands the other windows to schritt until it returns
        ''' True, the program ends or the time is up.
        ''' </summary>
        Public Sub Laufe(sekunden As Integer, schritt As Func(Of List(Of KeyValuePair(Of IntPtr, String)), Boolean))
            Dim ende = Now.AddSeconds(sekunden)
            Do While Now < ende AndAlso Not Prozess.HasExited
                Threading.Thread.Sleep(500)
                Dim offen = Fenster()
                For Each o In offen
                    If Not Titel.Contains(o.Value) Then Titel.Add(o.Value)
                Next
                Dim meldung = offen.FirstOrDefault(Function(x) {"F r a g e", "I n f o r m a t i o n", "F e h l e r", "W a r n u n g", "A c h t u n g"}.Contains(x.Value))
                Dim box = offen.FirstOrDefault(Function(x) {"List&Label", "Achtung !", "BAR", "Fehler", "iBS - BAR"}.Contains(x.Value))
                If meldung.Value IsNot Nothing Then
                    Taste(meldung.Key, &HFFBE)
                ElseIf box.Value IsNot Nothing Then
                    Taste(box.Key, &HFF0D)
                ElseIf schritt(offen) Then
                    Exit Do
                End If
            Loop
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Not Prozess.WaitForExit(15000) Then Prozess.Kill()
            XCloseDisplay(dpy)
        End Sub
    End Class

    ' PROGRAMM=<name> in the login XML: Main writes the company's KASFIT row when it is missing
    ' (through OdbcCommandBuilder), starts the screen class of that name without the login, and
    ' when it is closed removes the user's BARSTART rows from KAVOR and ends.
    <Fact>
    Public Sub Start_by_name_writes_KASFIT_opens_the_screen_and_clears_BARSTART_at_the_end()
        Sql(CnnKAIBS, "DELETE FROM KASFIT WHERE FIRMA = 1")
        Sql(CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'BARSTART' AND BENUTZER = 'IBS'")
        Sql(CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('BARSTART', 'IBS', 'X')")
        ' No current project (as in the sample), so that KABPR111 starts under the program's title.
        Sql(CnnKAIBS, "UPDATE KAUSER SET PROJEKT = '0' WHERE BENUTZER = 'IBS'")
        Dim kasfit As DataTable = Nothing
        Using bar As New BarProzess("KABPR111", "IBS")
            bar.Laufe(60, Function(offen)
                              Dim haupt = offen.FirstOrDefault(Function(x) x.Value.StartsWith("Bauauftragsrechnung"))
                              If haupt.Value IsNot Nothing Then
                                  If kasfit Is Nothing Then kasfit = Abfrage(CnnKAIBS, "SELECT PR_FIRMA, GE_FIRMA, KUERZEL_EURO FROM KASFIT WHERE FIRMA = 1")
                                  bar.Schliessen(haupt.Key)
                              End If
                              Return False
                          End Function)
            Assert.True(bar.Prozess.HasExited, String.Join(" | ", bar.Titel))
            Assert.Contains("Bauauftragsrechnung {VS19.240701}", bar.Titel)
            Assert.DoesNotContain(bar.Titel, Function(t) t.StartsWith("Anmeldung"))
        End Using
        Assert.Equal({1, 1}, {CInt(kasfit.Rows(0)(0)), CInt(kasfit.Rows(0)(1))})
        Assert.Equal("€", CStr(kasfit.Rows(0)(2)).Trim)
        Assert.Equal(0, Abfrage(CnnKAIBS, "SELECT * FROM KAVOR WHERE PROGRAMM = 'BARSTART' AND BENUTZER = 'IBS'").Rows.Count)
    End Sub

    ' An unknown name ends the start with the code's message.
    <Fact>
    Public Sub Start_by_unknown_name_ends_with_the_message()
        Using bar As New BarProzess("KABXY999", "IBS")
            bar.Laufe(40, Function(offen) False)
            Assert.True(bar.Prozess.HasExited)
            Assert.Contains("BAR", bar.Titel)
            Assert.DoesNotContain(bar.Titel, Function(t) t.StartsWith("Bauauftragsrechnung"))
        End Using
    End Sub

    <Fact>
    Public Sub Login_takes_the_sample_users_password_and_refuses_a_wrong_one()
        Dim gespeichert As String = GespeichertesPasswort("IBS")
        Dim pw As New BAR.iBS_PassWort

        Assert.True(pw.KlarCode("ibs", gespeichert))
        Assert.False(pw.KlarCode("IBS", gespeichert))
        Assert.False(pw.KlarCode("ibs1", gespeichert))
    End Sub

    ''' <summary>
    ''' What Main holds when it runs the main menu (KAUSERZ CB_HOE): the signed-on user of company 1,
    ''' the program tables it makes, the company list of the login, the global data.
    ''' </summary>
    Private Shared Function Hauptmenue(menname As String) As BAR.iBSMENU
        Dim App = Angemeldet(menname)
        Dim menu As New BAR.iBSMENU
        App.MENU = menu
        menu.AppVar = App
        Return menu
    End Function

    Private Shared Function Angemeldet(menname As String) As BAR.AppVariable
        Dim App = LoginXml()
        App.FIRMA = 1
        App.cnnStrgDBIBS = CnnDBIBS
        App.cnnStrgKAIBS = CnnKAIBS
        App.MENNAME = menname
        App.ADMINISTRATOR = True
        Dim pgm = App.dsiBS.Tables.Add("PGM")
        pgm.Columns.Add("NAME", GetType(String)) : pgm.Columns.Add("BEZ", GetType(String))
        Dim aktiv = App.dsiBS.Tables.Add("AKTIVEPGM")
        aktiv.Columns.Add("NAME", GetType(String)) : aktiv.Columns.Add("FORM", GetType(Object)) : aktiv.Columns.Add("MENUITEM", GetType(Object))
        Dim firma = App.dsiBS.Tables.Add("FIRMA")
        For Each c In {"FIRMA", "DISPLAY", "KBEZ", "BEZ1", "USERLEVEL", "MENNAME"}
            firma.Columns.Add(c, If(c = "FIRMA", GetType(Integer), GetType(String)))
        Next
        firma.Rows.Add(1, "001 - Probebau GmbH", "MUSTER", "Probebau GmbH", "9", menname)
        For Each n In {"PR", "SD", "MA", "KT", "FA", "US", "EH", "ZB", "PA", "KA", "LO", "GE", "TL", "GW", "ST", "UV"}
            Type.GetType("BAR.BAR_Global, BAR").GetField(n & "_FIRMA").SetValue(Nothing, 1)
        Next
        Dim rc As Integer
        Dim dbz As New BAR.DB_Zugriff
        dbz.GET_ADGLDaten(rc)
        Dim farben As New BAR.AppFarben("STARTSETTINGS")
        Return App
    End Function

    Private Shared Function Knoten(tvw As TreeView) As List(Of String)
        Dim liste As New List(Of String)
        Dim sammle As Action(Of TreeNodeCollection) = Nothing
        sammle = Sub(nodes)
                     For Each n As TreeNode In nodes
                         liste.Add(n.Level & ":" & n.Text & ":" & CStr(n.Tag))
                         sammle(n.Nodes)
                     Next
                 End Sub
        sammle(tvw.Nodes)
        Return liste
    End Function

    ' iBSStartKlasse.CheckDB, run by Main at start: the scripts KA_HOME\SQL\DBIBS-ORACLE*.SQL (on
    ' DBIBS) and GEIBS-ORACLE*.SQL (on KAIBS) run statement by statement in name order, leading
    ' comment lines dropped; each statement is logged in BGWAktion, a failing one with its error,
    ' and the others still run.
    <Fact>
    Public Sub Start_runs_the_SQL_scripts_of_KA_HOME_and_logs_each_statement()
        Dim home = Path.Combine(Path.GetTempPath(), "STARTT_HOME")
        If Directory.Exists(home) Then Directory.Delete(home, True)
        Directory.CreateDirectory(Path.Combine(home, "SQL"))
        File.WriteAllText(Path.Combine(home, "SQL", "DBIBS-ORACLE02.SQL"), "INSERT INTO STARTT_A VALUES (2)")
        File.WriteAllText(Path.Combine(home, "SQL", "DBIBS-ORACLE01.SQL"), "-- Testtabelle" & vbCrLf & "CREATE TABLE STARTT_A (A NUMBER);" & vbCrLf & "INSERT INTO STARTT_FEHLT VALUES (1);" & vbCrLf & "INSERT INTO STARTT_A VALUES (1);")
        File.WriteAllText(Path.Combine(home, "SQL", "GEIBS-ORACLE01.SQL"), "CREATE TABLE STARTT_G (A NUMBER)")
        Sql(CnnDBIBS, "DROP TABLE IF EXISTS STARTT_A")
        Sql(CnnKAIBS, "DROP TABLE IF EXISTS STARTT_G")
        Dim App = Angemeldet("STANDARD")
        App.KA_HOME = home
        Dim log = App.dsiBS.Tables.Add("BGWAktion")
        log.Columns.Add("LFDNR", GetType(Integer)).AutoIncrement = True
        For Each c In {"DATUMZEIT", "PGM", "AKTIV", "AKTION", "ZUSATZ", "RESULT"}
            log.Columns.Add(c, If(c = "AKTIV", GetType(Boolean), If(c = "DATUMZEIT", GetType(Date), GetType(String))))
        Next

        Dim start As New BAR.iBSStartKlasse
        start.CheckDB()
        Dim bis = Now.AddSeconds(20)
        Do While Now < bis AndAlso Not (log.Rows.Count = 5 AndAlso log.Select("AKTIV = True").Length = 0)
            Threading.Thread.Sleep(200)
        Loop

        Assert.Equal({"CREATE TABLE STARTT_A (A NUMBER)", "INSERT INTO STARTT_FEHLT VALUES (1)", "INSERT INTO STARTT_A VALUES (1)", "INSERT INTO STARTT_A VALUES (2)", "CREATE TABLE STARTT_G (A NUMBER)"},
                     log.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("AKTION"))).ToArray)
        Assert.Equal({False, True, False, False, False}, log.Rows.Cast(Of DataRow).Select(Function(r) Not IsDBNull(r("RESULT"))).ToArray)
        Assert.Equal({1D, 2D}, Abfrage(CnnDBIBS, "SELECT A FROM STARTT_A ORDER BY A").Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))).ToArray)
        Assert.Equal(0, Abfrage(CnnKAIBS, "SELECT * FROM STARTT_G").Rows.Count)
        Sql(CnnDBIBS, "DROP TABLE STARTT_A")
        Sql(CnnKAIBS, "DROP TABLE STARTT_G")
    End Sub

    ' The usual line break after a script's last ';' is no statement: nothing is run for it.
    <Fact>
    Public Sub Start_runs_nothing_for_the_line_break_after_a_scripts_last_semicolon()
        Dim home = Path.Combine(Path.GetTempPath(), "STARTT_HOME2")
        If Directory.Exists(home) Then Directory.Delete(home, True)
        Directory.CreateDirectory(Path.Combine(home, "SQL"))
        File.WriteAllText(Path.Combine(home, "SQL", "DBIBS-ORACLE01.SQL"), "SELECT 1 FROM DUAL;" & vbCrLf)
        File.WriteAllText(Path.Combine(home, "SQL", "GEIBS-ORACLE01.SQL"), "SELECT 2 FROM DUAL;" & vbCrLf)
        Dim App = Angemeldet("STANDARD")
        App.KA_HOME = home
        Dim log = App.dsiBS.Tables.Add("BGWAktion")
        log.Columns.Add("LFDNR", GetType(Integer)).AutoIncrement = True
        For Each c In {"DATUMZEIT", "PGM", "AKTIV", "AKTION", "ZUSATZ", "RESULT"}
            log.Columns.Add(c, If(c = "AKTIV", GetType(Boolean), If(c = "DATUMZEIT", GetType(Date), GetType(String))))
        Next

        Dim start As New BAR.iBSStartKlasse
        start.CheckDB()
        Dim bis = Now.AddSeconds(20)
        Do While Now < bis AndAlso Not (log.Rows.Count >= 2 AndAlso log.Select("AKTIV = True").Length = 0)
            Threading.Thread.Sleep(200)
        Loop

        Assert.Equal({"SELECT 1 FROM DUAL", "SELECT 2 FROM DUAL"}, log.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("AKTION"))).ToArray)
    End Sub

    ' iBSMENU builds its tree from the ADMEN rows of the user's menu (program names from ADPG,
    ' folders without programs dropped, unknown programs left out), lists the favourites kept in
    ' GLEINSTELL that the menu knows, and a double-click starts the entry's program with PGMStart:
    ' its window opens and stands under Fenster.
    <Fact>
    Public Sub Main_menu_is_built_from_ADMEN_and_starts_an_entry()
        Sql(CnnDBIBS, "DELETE FROM ADMEN WHERE VERFAHREN = 'KA' AND NAME = 'STARTT'")
        For Each z In {"'Projekte', 'M', NULL, 1, 1, 2", "NULL, 'P', 'KABPR111', 2, 1, NULL", "'Hinweis', 'T', 'X', 2, 2, NULL", "NULL, 'P', 'KABXY999', 2, 3, NULL",
                       "'Leer', 'M', NULL, 1, 2, 3", "'Nur Text', 'T', 'Y', 3, 1, NULL"}
            Sql(CnnDBIBS, "INSERT INTO ADMEN (VERFAHREN, NAME, TEXT, ART, PROGRAMM, MEN_STUFE, LFD_NR, UMEN_STUFE) VALUES ('KA', 'STARTT', " & z & ")")
        Next
        Sql(CnnDBIBS, "DELETE FROM ADPG WHERE PROGRAMM = 'KABPR111'")
        Sql(CnnDBIBS, "INSERT INTO ADPG (PROGRAMM, BEZ) VALUES ('KABPR111', 'Projektverwaltung')")
        Sql(CnnDBIBS, "DELETE FROM GLEINSTELL WHERE FIRMA = 0 AND IDENT = 'KA-FAVORITEN' AND PROGRAMM = 'IBSMENU' AND BENUTZER = 'IBS'")
        Sql(CnnDBIBS, "INSERT INTO GLEINSTELL (FIRMA, IDENT, PROGRAMM, BENUTZER, DATEN) VALUES (0, 'KA-FAVORITEN', 'IBSMENU', 'IBS', 'KABXY999¿KABPR111¿')")

        Dim menu = Hauptmenue("STARTT")
        Dim baum As List(Of String) = Nothing, favoriten As List(Of String) = Nothing, fenster As New List(Of String)
        Dim geoeffnet As Boolean
        Schritte(New List(Of String),
                 Sub() menu.Show(),
                 Sub()
                     baum = Knoten(menu.tvwMenu)
                     favoriten = Knoten(menu.tvwFAV)
                     menu.tvwMenu.SelectedNode = menu.tvwMenu.Nodes(0).Nodes(0)
                     menu.GetType().GetMethod("Menu_DoubleClick", F).Invoke(menu, {menu.tvwMenu})
                 End Sub,
                 Sub()
                     geoeffnet = Application.OpenForms.Cast(Of Form).Any(Function(x) x.Name = "KABPR111" AndAlso x.Visible)
                     fenster = menu.tsmiFenster.DropDownItems.Cast(Of ToolStripItem).Select(Function(x) x.Name).ToList
                     menu.Close()
                 End Sub)
        For Each frm In Application.OpenForms.Cast(Of Form).ToList
            frm.Close()
        Next

        Assert.Equal({"0:Projekte:M_002", "1:Projektverwaltung:P_KABPR111", "1:Hinweis:T_X"}, baum.Where(Function(k) Not k.Contains("GLMITTEILUNGEN")).ToArray)
        Assert.Equal({"0:Projektverwaltung:P_KABPR111"}, favoriten.ToArray)
        Assert.True(geoeffnet)
        Assert.Contains("KABPR111", fenster)
    End Sub

    ' iBSMENU's start reads the user's KAUSER row (the current project), the user's KABPR111 list
    ' options and its own window row in KAVOR, which the first start wrote with an empty DRVOR
    ' (stored as NULL): all with no error,
    ' and a project row activated becomes the user's current project.
    <Fact>
    Public Sub Main_menu_starts_again_and_makes_the_activated_project_current()
        Sql(CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM IN ('iBSMENU', 'KABPR111') AND BENUTZER = 'IBS'")
        Sql(CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('iBSMENU', 'IBS', '')")
        Sql(CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KABPR111', 'IBS', 'PVANZ_ZH=40')")
        Dim seit = CInt(Abfrage(CnnDBIBS, "SELECT NVL(MAX(LFDNR),0) FROM ADLOGBUCH").Rows(0)(0))
        Dim menu = Hauptmenue("STANDARD")
        Schritte(New List(Of String),
                 Sub() menu.Show(),
                 Sub()
                     Dim grid = CType(Teil(menu, "PRANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                     grid.ActiveRow = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("NUMMER").Value).Trim = "B0708")
                 End Sub,
                 Sub() menu.Close())
        Assert.Equal("B0708", CStr(Abfrage(CnnKAIBS, "SELECT PROJEKT FROM KAUSER WHERE BENUTZER = 'IBS'").Rows(0)(0)).Trim)
        Assert.Empty(Abfrage(CnnDBIBS, "SELECT LTEXT FROM ADLOGBUCH WHERE SPEZIAL_FUNKTION = 'FEHLER' AND LFDNR > ?", seit).Rows)
    End Sub

    ' The project made current is marked among the favourites (PVANZ), not one whose number holds it.
    <Fact>
    Public Sub Main_menu_marks_the_favourite_of_the_activated_project()
        Sql(CnnKAIBS, "UPDATE KAUSERZ SET P1_FIRMA = 1, P1_PROJEKT = 'XB0708', P2_FIRMA = 1, P2_PROJEKT = 'B0708' WHERE BENUTZER = 'IBS'")
        Dim menu = Hauptmenue("STANDARD")
        Dim markiert As New List(Of Integer)
        Schritte(New List(Of String),
                 Sub() menu.Show(),
                 Sub()
                     Dim grid = CType(Teil(menu, "PRANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                     grid.ActiveRow = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("NUMMER").Value).Trim = "B0708")
                 End Sub,
                 Sub() markiert.AddRange(CType(Teil(menu, "PVANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Where(Function(r) r.Selected).Select(Function(r) r.Index)),
                 Sub() menu.Close())
        Assert.Equal({1}, markiert.ToArray)
    End Sub

    ' After the position search (POSUCH, tool bar), on the sample's start with no current
    ' project, the next project row activated becomes the user's current project.
    <Fact>
    Public Sub Main_menu_after_the_position_search_makes_the_activated_project_current()
        Dim menu = Hauptmenue("STANDARD")
        Dim schliesser As Takt = Nothing
        Schritte(New List(Of String),
                 Sub() menu.Show(),
                 Sub()
                     Dim gesehen As Integer = 0
                     ' Closed with its F7 once it has been shown for a while.
                     schliesser = New Takt(400, Sub()
                                                    Dim suche = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = "POSUCH" AndAlso x.Visible)
                                                    If suche Is Nothing Then Return
                                                    gesehen += 1
                                                    If gesehen = 3 Then Teil(suche, "F7").PerformClick()
                                                End Sub)
                     CType(Teil(menu, "tsb_POSUCH"), ToolStripItem).PerformClick()
                 End Sub,
                 Sub()
                     schliesser.Dispose()
                     Dim grid = CType(Teil(menu, "PRANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                     grid.ActiveRow = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("NUMMER").Value).Trim = "B0708")
                 End Sub,
                 Sub() menu.Close())
        Assert.Equal("B0708", CStr(Abfrage(CnnKAIBS, "SELECT PROJEKT FROM KAUSER WHERE BENUTZER = 'IBS'").Rows(0)(0)).Trim)
    End Sub

    ' The hard-coded Administration menu starts the GL screens through iBSMENU's PGMStart (GL
    ' names are found with ProgrammAusGLModule); each opened program stands under Fenster and
    ' in the active list until it is closed.
    <Fact>
    Public Sub Main_menu_administration_starts_the_GL_company_screen()
        Dim menu = Hauptmenue("STANDARD")
        Dim eintraege As List(Of String) = Nothing, offen As Boolean, fenster As List(Of String) = Nothing, danach As Integer = -1
        Schritte(New List(Of String),
                 Sub() menu.Show(),
                 Sub()
                     eintraege = menu.tsmiAdministration.DropDownItems.Cast(Of ToolStripItem).Select(Function(x) x.Text).ToList
                     menu.tsmiAdministration.DropDownItems.Cast(Of ToolStripItem).First(Function(x) CStr(x.Tag) = "GLFIRMA").PerformClick()
                 End Sub,
                 Sub()
                     offen = Application.OpenForms.Cast(Of Form).Any(Function(x) x.GetType().FullName = "GL.GLFIRMA" AndAlso x.Visible)
                     fenster = menu.tsmiFenster.DropDownItems.Cast(Of ToolStripItem).Select(Function(x) x.Name).ToList
                     Application.OpenForms.Cast(Of Form).First(Function(x) x.GetType().FullName = "GL.GLFIRMA").Close()
                 End Sub,
                 Sub()
                     danach = menu.AppVar.dsiBS.Tables("AKTIVEPGM").Rows.Count
                     menu.Close()
                 End Sub)

        Assert.Contains("Menüs und Programme verwalten", eintraege)
        Assert.True(offen)
        Assert.Contains("GLFIRMA", fenster)
        Assert.Equal(0, danach)
    End Sub

    ' With xmlmenu:=<file> the menu comes from that XML file instead: one flat list, text lines
    ' and programs as the file gives them.
    <Fact>
    Public Sub Main_menu_reads_an_XML_menu_file()
        Dim datei = Path.Combine(Path.GetTempPath(), "STARTMENU.XML")
        File.WriteAllText(datei, "<MENU><EINTRAG><ART>T</ART><PROGRAMM>A</PROGRAMM><BEZ>Bau</BEZ></EINTRAG>" &
                                 "<EINTRAG><ART>P</ART><PROGRAMM>KABRK300</PROGRAMM><BEZ>Abrechnung</BEZ></EINTRAG></MENU>")
        Dim menu = Hauptmenue(datei)
        Dim baum As List(Of String) = Nothing
        Schritte(New List(Of String),
                 Sub() menu.Show(),
                 Sub()
                     baum = Knoten(menu.tvwMenu)
                     menu.Close()
                 End Sub)

        Assert.Equal({"0:Bau:T_A", "0:Abrechnung:P_KABRK300"}, baum.Where(Function(k) Not k.Contains("GLMITTEILUNGEN")).ToArray)
        Assert.Equal("Abrechnung", CStr(menu.AppVar.dsiBS.Tables("PGM").Select("NAME = 'KABRK300'")(0)("BEZ")))
    End Sub

    ' iBSMENU writes its project favourites (PVANZ) back to the KAUSERZ slots when it closes, in
    ' grid order: a slot that the favourite dialog's "remove" answer emptied is left out and the
    ' others are kept.
    <Fact>
    Public Sub Main_menu_keeps_the_project_favourites_when_one_was_removed()
        Sql(CnnKAIBS, "UPDATE KAUSERZ SET P1_FIRMA = 1, P1_PROJEKT = 'B0708', P2_FIRMA = 1, P2_PROJEKT = 'B03T' WHERE BENUTZER = 'IBS'")
        Dim menu = Hauptmenue("STANDARD")
        Schritte(New List(Of String),
                 Sub() menu.Show(),
                 Sub() CType(Teil(menu, "PVANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows(0).Cells("PRO").Value = Nothing,
                 Sub() menu.Close())
        Dim zeile = Abfrage(CnnKAIBS, "SELECT P1_PROJEKT, P2_PROJEKT FROM KAUSERZ WHERE BENUTZER = 'IBS'").Rows(0)
        Assert.Equal("B03T", CStr(zeile(0)).Trim)
        Assert.True(IsDBNull(zeile(1)))
    End Sub

    ' KABPR111 signing the user off a program's stored settings: with "Programmauswahl" on, the
    ' program menu asks before it opens the screen, and "Ja (Löschen)" removes the user's KAVOR row
    ' of that program with the code's DELETE KAVOR WHERE (no FROM), which the database front takes.
    <Fact>
    Public Sub Project_window_deletes_the_users_program_settings_when_asked()
        Sql(CnnKAIBS, "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'STARTT1'")
        Sql(CnnKAIBS, "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1) VALUES (1, 'STARTT1', 'Starttest')")
        Sql(CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'KABKA111' AND BENUTZER = 'IBS'")
        Sql(CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KABKA111', 'IBS', 'X')")
        ' A cost type, so that KABKA111 opens on the project (made current with F4) with no message.
        Sql(CnnKAIBS, "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'STARTT1'")
        Sql(CnnKAIBS, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, AGK, WUG, BGK, BFAK) VALUES (1, 'STARTT1', 'A', '1', 'Lohn', 'Lohn', 'L', 'S', 'F', 1, 1, 1, 1, 1, 1)")
        Angemeldet("STANDARD")
        Dim haupt As New BAR.KABPR111
        Dim meldungen As New List(Of String)
        Dim zeilen As Integer = -1
        Dim schliesser As Takt = Nothing
        Dim schliessen As Action = Sub()
                                        Dim maske = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = "KABKA111" AndAlso x.Visible)
                                        ' Not while a message of its start is open over it (answered by Schritte).
                                        If maske Is Nothing OrElse Application.OpenForms.Cast(Of Form).Any(Function(x) x.Name = "ASKMESS" AndAlso x.Visible) Then Return
                                        If zeilen < 0 Then zeilen = Abfrage(CnnKAIBS, "SELECT * FROM KAVOR WHERE PROGRAMM = 'KABKA111' AND BENUTZER = 'IBS' AND DRVOR = 'X'").Rows.Count
                                        maske.Close()
                                    End Sub
        Schritte(meldungen,
                 Sub() haupt.Show(),
                 Sub()
                     Teil(haupt, "H_NUMMER").Value = "STARTT1"
                     Teil(haupt, "F4").PerformClick()
                 End Sub,
                 Sub()
                     Teil(haupt, "H_NUMMER").Value = "STARTT1"
                     CType(Teil(haupt, "tsm_Programmauswahl"), ToolStripMenuItem).Checked = True
                     Antwort = "F2"
                     schliesser = New Takt(400, schliessen)
                     CType(Teil(haupt, "tsm_KABKA111"), ToolStripMenuItem).PerformClick()
                 End Sub,
                 Sub()
                     Antwort = "F1"
                     schliesser.Dispose()
                     haupt.Close()
                 End Sub)
        Antwort = "F1"

        Assert.Contains(meldungen, Function(m) m.Contains("Das Programm 'KABKA111' wird jetzt aktiv!"))
        Assert.Equal(0, zeilen)
    End Sub

    ' QUICKY (program favourites): the grid lists the ten slots of the user's KAUSERZ row (an
    ' empty slot reads "Programm"), and Enter on a slot opens its program's window.
    <Fact>
    Public Sub Favourites_list_the_users_programs_and_Enter_opens_one()
        Dim daten As String = ""
        GL.UFModule.PutItemID(daten, "PROG_N02", "KABKA111")
        GL.UFModule.PutItemID(daten, "PROG_B02", "Kalkulation")
        Sql(CnnKAIBS, "DELETE FROM KAUSERZ WHERE BENUTZER = 'STARTT'")
        Sql(CnnKAIBS, "INSERT INTO KAUSERZ (BENUTZER, DATEN) VALUES ('STARTT', ?)", daten)
        Dim App = Angemeldet("STANDARD")
        App.BENUTZER = "STARTT"
        Dim haupt As New BAR.QUICKY With {.ShowInTaskbar = True}
        Dim zeilen As New List(Of String), geoeffnet As Boolean
        Dim schliesser As Takt = Nothing
        Dim schliessen As Action = Sub()
                                        Dim maske = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = "KABKA111" AndAlso x.Visible)
                                        ' Not while a message of its start is open over it (answered by Schritte).
                                        If maske Is Nothing OrElse Application.OpenForms.Cast(Of Form).Any(Function(x) x.Name = "ASKMESS" AndAlso x.Visible) Then Return
                                        geoeffnet = True
                                        maske.Close()
                                    End Sub
        Schritte(New List(Of String),
                 Sub() haupt.Show(),
                 Sub()
                     Dim pfanz = CType(Teil(haupt, "PFANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                     For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In pfanz.Rows
                         zeilen.Add(CStr(r.Cells("PRN").Value) & ":" & CStr(r.Cells("PRB").Value))
                     Next
                     pfanz.ActiveRow = pfanz.Rows(1)
                     schliesser = New Takt(400, schliessen)
                     haupt.GetType().GetMethod("L_AUFRUF", F).Invoke(haupt, Nothing)
                 End Sub,
                 Sub()
                     schliesser.Dispose()
                     haupt.Close()
                 End Sub)
        For Each frm In Application.OpenForms.Cast(Of Form).ToList
            frm.Close()
        Next

        Assert.Equal(10, zeilen.Count)
        Assert.Equal({":Programm", "KABKA111:Kalkulation"}, zeilen.Take(2).ToArray)
        Assert.True(geoeffnet)
    End Sub

    ' The password screens store KlarCode(text); CodeKlar gives the text back. Odd and even
    ' positions shift in opposite directions and wrap round the alphabet; other signs stay.
    <Fact>
    Public Sub Stored_password_code_reads_back_and_is_accepted()
        Dim pw As New BAR.iBS_PassWort
        Dim klar As String = "zZ9a-1y.x"
        Dim code As String = pw.KlarCode(klar)

        Assert.NotEqual(klar, code)
        Assert.Equal(klar, pw.CodeKlar(code))
        Assert.True(pw.KlarCode(klar, code))
        Assert.True(pw.KlarCode(klar & "  ", code & " "))
    End Sub

    ' PROGRAMM=LOGIN: the login dialog signs the user on (ADANMELD), Main opens the main window
    ' that the user's KAUSERZ flags choose (no row: project window; CB_HOE: main menu; CB_PFO:
    ' program favourites; CB_ALF with KAVOR MENUE ALF=T: invoicing), and signs off when it closes.
    ' The main menu's title at the end of its start (L_LESE_PR) names company and user; its
    ' "iBS-BAR" title (FirmenWechsel_AusiBSMENU) shows only while its start is still running.
    Private Const Menuetitel As String = "Bauauftragsrechnung {VS19.240701} · 1 - Probebau GmbH · Starttest"
    <Theory>
    <InlineData("", "ALF=F", "Bauauftragsrechnung {VS19.240701}")>
    <InlineData("CB_HOE=T", "ALF=F", Menuetitel)>
    <InlineData("CB_PFO=T", "ALF=F", "Programmfavoriten")>
    <InlineData("CB_ALF=T", "ALF=T", "380 Allgemeinfaktura")>
    Public Sub Login_opens_the_main_window_the_users_flags_choose_and_signs_off(flags As String, menue As String, titel As String)
        Sql(CnnDBIBS, "DELETE FROM ADUSER WHERE BENUTZER = 'STARTT'")
        Sql(CnnDBIBS, "INSERT INTO ADUSER (BENUTZER, PASSWORT, NAME, KZ_ADMIN) VALUES ('STARTT', ?, 'Starttest', 'T')", New BAR.iBS_PassWort().KlarCode("ibs"))
        Sql(CnnDBIBS, "DELETE FROM ADFAUSER WHERE BENUTZER = 'STARTT'")
        Sql(CnnDBIBS, "INSERT INTO ADFAUSER (VERFAHREN, BENUTZER, FIRMA, USERLEVEL) VALUES ('KA', 'STARTT', 1, 9)")
        Sql(CnnKAIBS, "DELETE FROM KAUSERZ WHERE BENUTZER = 'STARTT'")
        ' A new user: no current project yet (the project window's first start writes the row).
        Sql(CnnKAIBS, "DELETE FROM KAUSER WHERE BENUTZER = 'STARTT'")
        If flags <> "" Then Sql(CnnKAIBS, "INSERT INTO KAUSERZ (BENUTZER, DATEN) VALUES ('STARTT', ?)", flags)
        Sql(CnnKAIBS, "UPDATE KAVOR SET DRVOR = ? WHERE PROGRAMM = 'MENUE' AND BENUTZER = 'firma'", menue)
        Dim anmeldungen = CInt(Abfrage(CnnDBIBS, "SELECT COUNT(*) FROM ADANMELD WHERE BENUTZER = 'STARTT'").Rows(0)(0))
        Dim gedrueckt = Date.MinValue
        Try
            Using bar As New BarProzess("LOGIN", "STARTT¿ibs")
                bar.Laufe(90, Function(offen)
                                  Dim login = offen.FirstOrDefault(Function(x) x.Value.StartsWith("Anmeldung"))
                                  If login.Value IsNot Nothing Then
                                      If Now > gedrueckt.AddSeconds(3) Then bar.Taste(login.Key, &HFFC5) : gedrueckt = Now
                                  ElseIf bar.Titel.Any(Function(t) t.StartsWith(titel)) Then
                                      For Each haupt In offen
                                          bar.Taste(haupt.Key, &HFF1B)
                                          bar.Schliessen(haupt.Key)
                                      Next
                                  End If
                                  Return False
                              End Function)
                Assert.True(bar.Prozess.HasExited, String.Join(" | ", bar.Titel))
                Assert.Contains(bar.Titel, Function(t) t.StartsWith(titel))
                If titel <> Menuetitel Then Assert.DoesNotContain(bar.Titel, Function(t) t.StartsWith("iBS-BAR") OrElse t.StartsWith(Menuetitel))
            End Using
        Finally
            Sql(CnnKAIBS, "UPDATE KAVOR SET DRVOR = 'ALF=F' WHERE PROGRAMM = 'MENUE' AND BENUTZER = 'firma'")
        End Try
        Dim letzte = Abfrage(CnnDBIBS, "SELECT END_DATUM FROM ADANMELD WHERE BENUTZER = 'STARTT' ORDER BY LFDNR DESC")
        Assert.Equal(anmeldungen + 1, letzte.Rows.Count)
        Assert.False(IsDBNull(letzte.Rows(0)(0)))
    End Sub

    ' The login dialog as Main shows it: F8 checks user and password; a wrong one is refused with
    ' the code's message, the right one lists the user's companies (ADFAUSER/GLFIRMA), and the
    ' second F8 takes the company and closes the dialog with OK.
    <Fact>
    Public Sub Login_dialog_refuses_a_wrong_password_then_signs_on_to_company_1()
        Dim App = LoginXml()
        Dim meldungen As New List(Of String)
        Dim dlg As New BAR.iBSLOGIN
        Dim stufe As String = "", firmen As Integer = -1
        Dim f8 As Button = Nothing
        Schritte(meldungen,
                 Sub()
                     dlg.Show()
                     f8 = CType(Teil(dlg, "F8"), Button)
                     Teil(dlg, "txtPasswort").Text = "falsch"
                     f8.PerformClick()
                 End Sub,
                 Sub()
                     stufe = App.LOGIN_STATUS
                     Teil(dlg, "txtPasswort").Text = "ibs"
                     f8.PerformClick()
                 End Sub,
                 Sub()
                     stufe &= "," & App.LOGIN_STATUS
                     firmen = CType(Teil(dlg, "ucboFirma"), Infragistics.Win.UltraWinGrid.UltraCombo).Rows.Count
                     f8.PerformClick()
                 End Sub)
        Dim ergebnis = dlg.DialogResult
        dlg.Dispose()

        Assert.Equal("BENUTZER,FIRMA", stufe)
        Assert.Contains("Fehler beim Anmelden (IBS)", meldungen)
        Assert.Equal(1, firmen)
        Assert.Equal(DialogResult.OK, ergebnis)
        Assert.Equal("OK", App.LOGIN_STATUS)
        Assert.Equal(1, App.FIRMA)
        Assert.Equal("IBS", App.BENUTZER)
        Assert.Equal("STANDARD", App.MENNAME)
    End Sub

End Class
