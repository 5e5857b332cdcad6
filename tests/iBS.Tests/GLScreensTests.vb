' Drives the GL administration and master-data screens in process against the ODBC database named
' in the login file, the way a user would. Each test first calls Anmelden to reset and fill the
' shared GL settings, then prepares its rows with Sql, opens a screen and works its controls by
' name through Finde, Klick, Tippe and KlickeZelle. MitAntwort runs the screen work while a timer
' answers every message box and records its text in meldungen; further timers answer the modal
' dialogs the screens open. Afterwards the database is read back, and a Finally block deletes the
' test's rows. The last tests instead queue steps on a B03Tests.Lauf started from KABPR111 and
' type and click through window messages with Schreibe and MausKlick.
Imports System.Data.Odbc
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

''' <summary>
''' GL's administration and master-data screens, opened as the program opens them, on the login
''' that db/setup.sh writes; the rows a test needs are written by the test itself.
''' </summary>
Public Class GLScreensTests

    ''' <summary>
    ''' Five levels up from the test output folder, then db/out/LOGIN.XML. The template-folder test
    ''' later goes two folders up from this file's folder to reach ka_home/DRUCKVORLAGEN.
    ''' </summary>
    Private Shared ReadOnly LoginXml As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "db", "out", "LOGIN.XML")
    ''' <summary>
    ''' Texts of the message boxes answered by MitAntwort, in the order they appeared. It is an
    ''' instance field, and xUnit makes a new instance of the class for each test, so each test
    ''' starts with an empty list; several tests assert it is empty or equals an exact sequence.
    ''' </summary>
    Private ReadOnly meldungen As New List(Of String)

    ''' <summary>Reads the login XML as BAR does and fills GLDLLVar as BAR's AppVariable does.</summary>
    Private Shared Sub Anmelden()
        ' These receive what the login file holds. The call below must fill them, because the
        ' connection string and the shared settings are built from them after it.
        Dim programm = "", dsn = "", user = "", pwd = "", typ = "", kaDsn = "", kaUser = "", kaPwd = "", benutzer = ""
        Dim firma As Integer
        ' The GL settings are shared and outlive a test; later tests change Benutzer,
        ' PfadLLVorlagen, SDSPfadINI or AufrufAusDienst. Re-initialising them here makes each test
        ' start from the login file's values rather than from whatever the previous test left.
        GL.iBSVariable.InitGLDLLVar()
        ' Tests that need AufrufAusDienst set to False set it after Anmelden returns, because this
        ' line would overwrite any earlier setting.
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = True
        ' The argument array is shaped like a command line: the program name, then the login file.
        ' The assert stops the test at once if the file cannot be read, before any database call
        ' is tried with an empty connection string.
        Assert.True(GL.GLModule.Lese_LOGIN_XML({"BAR.exe", LoginXml}, "KA", programm, dsn, user, pwd, typ, kaDsn, kaUser, kaPwd, firma, benutzer, New DataSet))
        ' The same ODBC connection string is used by Sql and handed to the screens that take it as
        ' a property, such as GLPGMVERW and GLMenuVerwKopieren.
        GL.iBSVariable.GLDLLVar.cnnStrgDBIBS = "uid=" & user & ";dsn=" & dsn & ";pwd=" & pwd
        GL.iBSVariable.GLDLLVar.DBIBS_DBTYP = typ
        GL.iBSVariable.GLDLLVar.Firma = firma
        GL.iBSVariable.GLDLLVar.Benutzer = benutzer
        ' The procedure KA matches the one passed to the login reader, and it is the VERFAHREN
        ' used by the menu, user-assignment and print rows the tests write.
        GL.iBSVariable.GLDLLVar.VERFAHREN = "KA"
    End Sub

    ''' <summary>
    ''' Runs one SQL statement on its own connection with positional '?' parameters taken from werte
    ''' in order. It returns the rows for a query and an empty table for any other statement, so
    ''' callers that only change data simply ignore the result.
    ''' </summary>
    Private Shared Function Sql(text As String, ParamArray werte As Object()) As DataTable
        ' Both the connection and the command are disposed at the end of the block, so no test
        ' keeps a connection open between statements.
        Using cnn As New OdbcConnection(GL.iBSVariable.GLDLLVar.cnnStrgDBIBS), cmd As New OdbcCommand(text, cnn)
            cnn.Open()
            For Each w In werte
                ' ODBC binds '?' markers by position, not by name. The names p0, p1, … only have
                ' to be distinct; the order of werte must match the order of the markers.
                cmd.Parameters.AddWithValue("p" & cmd.Parameters.Count, w)
            Next
            Dim dt As New DataTable
            ' The choice is a case-sensitive prefix test. "SELECT FIRMA …" loads a table, while
            ' "select …" or a statement with leading blanks would run as a non-query and come back
            ' as an empty table. DELETE statements that contain a sub-select still run as
            ' non-queries.
            If text.StartsWith("SELECT") Then dt.Load(cmd.ExecuteReader()) Else cmd.ExecuteNonQuery()
            Return dt
        End Using
    End Function

    ''' <summary>Runs aktion with every message box answered by antwort, its text kept in meldungen.</summary>
    Private Sub MitAntwort(antwort As DialogResult, aktion As Action)
        ' This is the Windows Forms timer, so Tick runs on the UI thread, but only while messages
        ' are pumped. That happens inside the modal loops of message boxes and dialogs and inside
        ' DoEvents. Every 200 ms it looks for a box to answer.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    ' The message box is found by the type name of the form that shows it, not by
                    ' a control name, because a message box has no name of its own to search for.
                    Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                    Dim ask = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "ASKMESS" AndAlso f.Visible)
                    ' A visible ASKMESS window is answered by clicking its F1 button on each tick,
                    ' whether or not a message box is open. The call is late-bound through CObj,
                    ' because Finde returns it as a plain Control.
                    If ask IsNot Nothing Then CObj(Finde(Of Control)(ask, "F1")).PerformClick()
                    If box Is Nothing Then Return
                    ' The shown text is read from the box's private field msgbox_text through
                    ' reflection. It is recorded before the box is closed, so meldungen keeps the
                    ' order in which the boxes were answered.
                    meldungen.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                    ' Setting DialogResult on a form shown modally ends its modal loop, and the
                    ' code that showed the box receives antwort as the result.
                    box.DialogResult = antwort
                End Sub
            ' The timer is started before aktion, because aktion blocks in the modal loops of the
            ' boxes it raises; only a timer already running can answer them.
            t.Start()
            aktion()
            ' One more pump after aktion lets pending messages and ticks run. The timer is
            ' disposed when the Using block ends, so boxes raised after that point are not
            ' answered.
            Application.DoEvents()
        End Using
    End Sub

    ''' <summary>
    ''' Controls.Find with True searches every nested container. Single fails the test when the name
    ''' is missing or occurs more than once, and the cast fails when the control is not of type T.
    ''' </summary>
    Private Shared Function Finde(Of T As Control)(frm As Control, name As String) As T
        Return CType(frm.Controls.Find(name, True).Single(), T)
    End Function

    Private Shared Sub Klick(frm As Control, name As String)
        ' DoEvents after the click lets the messages and focus changes that the click caused run
        ' before the next step reads the screen.
        Finde(Of Button)(frm, name).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Types text into a cell of the grid's line as the user does, ending the edit.</summary>
    Private Shared Sub Tippe(grid As UltraGrid, zeile As Integer, spalte As String, text As String)
        ' The UltraGrid here holds a DataGridView as a child control, and editing goes through it.
        ' Single requires exactly one such child.
        Dim view = grid.Controls.OfType(Of DataGridView)().Single()
        ' The indexer takes the column name and the row index; an index equal to the count of data
        ' rows addresses the new row at the end.
        view.CurrentCell = view(spalte, zeile)
        view.BeginEdit(True)
        ' Setting the editing control's text and then calling EndEdit commits the value through
        ' the grid's normal edit path, so the handlers for a finished edit run as they do for a
        ' typed value.
        view.EditingControl.Text = text
        view.EndEdit()
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks a cell of the grid's line (a cell button answers with ClickCellButton).</summary>
    Private Shared Sub KlickeZelle(grid As UltraGrid, zeile As Integer, spalte As String)
        Dim view = grid.Controls.OfType(Of DataGridView)().Single()
        view.CurrentCell = view(spalte, zeile)
        ' OnCellClick is protected, so it is invoked through reflection with the column's index
        ' and the row, which raises CellClick as a real click would. CurrentCell is set first so
        ' the clicked cell is also the current one.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(view, {New DataGridViewCellEventArgs(view.Columns(spalte).Index, zeile)})
        Application.DoEvents()
    End Sub

    ''' <summary>Whether the window takes input: a dialog that breaks Mono's modal loop leaves its caller disabled in the window system, not in Enabled.</summary>
    Private Shared Function Bedienbar(frm As Form) As Boolean
        ' The forms assembly's internal Hwnd type is looked up by name. If that type is absent,
        ' GetType returns Nothing and the next line throws, so this check needs the forms
        ' implementation that has it.
        Dim hwnd = GetType(Form).Assembly.GetType("System.Windows.Forms.Hwnd")
        ' ObjectFromHandle is a static method, hence the Nothing target. It maps the form's handle
        ' to its Hwnd object, whose Enabled property, public or not, tells whether the window
        ' system still accepts input for it.
        Return CBool(hwnd.GetProperty("Enabled", BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(hwnd.GetMethod("ObjectFromHandle").Invoke(Nothing, {frm.Handle})))
    End Function

    <Fact>
    Public Sub FIBANKEN_legt_eine_Bank_an_und_verlangt_die_Banknummer()
        Anmelden()
        ' Bank 77 of company 1 and the bank-code row are removed first, so the save writes a new
        ' row and the bank-code lookup finds exactly the one row inserted next.
        Sql("DELETE FROM FIBANK WHERE FIRMA = ? AND BANKNR = ?", 1, 77)
        Sql("DELETE FROM GLBANKDB WHERE BLZ = ?", "20050550")
        ' This is the one bank-code row the lookup in FIBANKEN finds; its VKBEZ and ORT are what
        ' the saved bank is expected to carry as BEZ1 and ORT.
        Sql("INSERT INTO GLBANKDB (BLZ, LFDNR, VKBEZ, PLZ, ORT, BIC) VALUES (?, ?, ?, ?, ?, ?)", "20050550", "1", "Testbank Nord", "20457", "Hamburg", "HASPDEHHXXX")
        MitAntwort(DialogResult.OK,
            Sub()
                Using frm As New GL.FIBANKEN
                    frm.Show()
                    Application.DoEvents()
                    Klick(frm, "btnNeu")
                    ' Leaving the bank code opens GLBLZSuchen, which finds one bank, closes and gives its name.
                    Finde(Of Control)(frm, "uneBLZ").Focus()
                    ' Value is set late-bound as a number, 20050550; the lookup later compares it
                    ' with the stored BLZ text "20050550".
                    CType(Finde(Of Control)(frm, "uneBLZ"), Object).Value = 20050550
                    ' Moving the focus away from uneBLZ is what leaves the field and starts the
                    ' lookup; DoEvents lets the lookup dialog open, find the bank and close.
                    Finde(Of Control)(frm, "uteBEZ1").Focus()
                    Application.DoEvents()
                    ' The lookup dialog has closed by now; the screen must still accept input, or
                    ' the following clicks would not reach it.
                    Assert.True(Bedienbar(frm))
                    ' The first save happens without a bank number, so the test expects the
                    ' screen's request for one; the second save after setting 77 writes the row.
                    Klick(frm, "btnSpeichern")
                    Assert.Contains("Bitte eine Banknummer eingeben", meldungen)
                    CType(Finde(Of Control)(frm, "uneBANKNR"), Object).Value = 77
                    Klick(frm, "btnSpeichern")
                End Using
            End Sub)
        ' The bank-code row is removed once the screen is closed, before the check. The check
        ' below only reads FIBANK.
        Sql("DELETE FROM GLBANKDB WHERE BLZ = ?", "20050550")
        ' BEZ1 and ORT come back with padding, so each value is trimmed; the expected pair is the
        ' bank-code row's name and town, copied into the new bank.
        Assert.Equal({"Testbank Nord", "Hamburg"}, Sql("SELECT BEZ1, ORT FROM FIBANK WHERE FIRMA = ? AND BANKNR = ?", 1, 77).Rows(0).ItemArray.Select(Function(w) CStr(w).Trim()).ToArray())
    End Sub

    <Fact>
    Public Sub FIBANKEN_loescht_zwei_Banken_nacheinander()
        Anmelden()
        ' Banks 78 and 79 are recreated so the two deletes below find exactly these rows; the
        ' Finally block removes them again whatever the outcome.
        Sql("DELETE FROM FIBANK WHERE FIRMA = ? AND BANKNR IN (?, ?)", 1, 78, 79)
        Sql("INSERT INTO FIBANK (FIRMA, BANKNR, BEZ1) VALUES (?, ?, ?)", 1, 78, "Testbank A")
        Sql("INSERT INTO FIBANK (FIRMA, BANKNR, BEZ1) VALUES (?, ?, ?)", 1, 79, "Testbank B")
        Try
            ' Yes answers the delete confirmations the screen asks.
            MitAntwort(DialogResult.Yes,
                Sub()
                    Using frm As New GL.FIBANKEN
                        frm.Show()
                        Application.DoEvents()
                        Dim grid = Finde(Of UltraGrid)(frm, "ugAnzeige")
                        For Each nr In {78, 79}
                            ' The screen opens on the first line without loading it; a click on another line loads its bank.
                            grid.ActiveRow = Nothing
                            grid.Rows.Cast(Of UltraGridRow).Single(Function(r) CInt(r.Cells("BANKNR").Value) = nr).Activated = True
                            Application.DoEvents()
                            ' The toolbar's delete item is clicked on the loaded bank; after
                            ' DoEvents the list has to have dropped it before the next bank is
                            ' chosen.
                            Finde(Of ToolStrip)(frm, "toolstripPGM").Items("tsbLoeschen").PerformClick()
                            Application.DoEvents()
                        Next
                        ' The grid may not list any bank numbered 78 or above once both deletes
                        ' ran; a bank 79 left behind by a delete that acted on the wrong bank
                        ' would fail here.
                        Assert.DoesNotContain(grid.Rows.Cast(Of UltraGridRow), Function(r) CInt(r.Cells("BANKNR").Value) >= 78)
                    End Using
                End Sub)
            ' The rows must also be gone from the database, not just from the grid.
            Assert.Equal(0, Sql("SELECT BANKNR FROM FIBANK WHERE FIRMA = ? AND BANKNR IN (?, ?)", 1, 78, 79).Rows.Count)
        Finally
            Sql("DELETE FROM FIBANK WHERE FIRMA = ? AND BANKNR IN (?, ?)", 1, 78, 79)
        End Try
    End Sub

    <Fact>
    Public Sub GLEinstellungen_speichert_den_Proxy_in_GLPARAM()
        Anmelden()
        ' The global row, company 0 with IDENT PROXY, is removed so the save has to create it and
        ' the read below finds only what this run wrote.
        Sql("DELETE FROM GLPARAM WHERE FIRMA = ? AND IDENT = ?", 0, "PROXY")
        MitAntwort(DialogResult.OK,
            Sub()
                Using frm As New GL.GLEinstellungen
                    frm.Show()
                    Application.DoEvents()
                    ' The tab control is used late-bound, through Object, to select its tab by
                    ' key.
                    Dim tabs As Object = Finde(Of Control)(frm, "utcPGM")
                    ' The proxy fields live on the tab keyed PROXY; it is activated before the
                    ' fields are written so the screen treats the entry as made on that tab.
                    tabs.ActiveTab = tabs.Tabs("PROXY")
                    Application.DoEvents()
                    Finde(Of Control)(frm, "utePROXY_IP").Text = "127.0.0.1"
                    Finde(Of Control)(frm, "utePROXY_PORT").Text = "3128"
                    Klick(frm, "btnSpeichern")
                End Using
            End Sub)
        Dim daten = CStr(Sql("SELECT DATEN FROM GLPARAM WHERE FIRMA = ? AND IDENT = ?", 0, "PROXY").Rows(0)(0))
        Assert.Contains("PROXY_IP=127.0.0.1" & ChrW(27) & "PROXY_PORT=3128" & ChrW(27), daten)
    End Sub

    <Fact>
    Public Sub FIZAHLUNGSBED_listet_die_Zahlungsbedingungen_der_Firma()
        Anmelden()
        ' Payment term 99 of group GLOBAL for company 1 is recreated with a known description, and
        ' the Finally block removes it.
        Sql("DELETE FROM GLZB WHERE FIRMA = ? AND GRP = ? AND ZB = ?", 1, "GLOBAL", 99)
        Sql("INSERT INTO GLZB (FIRMA, GRP, ZB, BEZ, TAGE1, PROZ1) VALUES (?, ?, ?, ?, ?, ?)", 1, "GLOBAL", 99, "14 Tage 2 %", 14, 2)
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.FIZAHLUNGSBED
                        frm.Show()
                        Application.DoEvents()
                        Dim grid = Finde(Of UltraGrid)(frm, "ugAnzeige")
                        ' Single requires exactly one listed row with term 99, so a duplicate
                        ' listing fails the test as well as a missing one.
                        Dim zeile = grid.Rows.Cast(Of UltraGridRow).Single(Function(r) CInt(r.Cells("ZB").Value) = 99)
                        Assert.Equal("14 Tage 2 %", CStr(zeile.Cells("BEZ").Value).Trim())
                    End Using
                End Sub)
        Finally
            Sql("DELETE FROM GLZB WHERE FIRMA = ? AND GRP = ? AND ZB = ?", 1, "GLOBAL", 99)
        End Try
    End Sub

    <Fact>
    Public Sub GLMENUVERW_baut_das_Menue_aus_ADMEN_auf()
        Anmelden()
        ' Every KA menu row is deleted, so the tree is built from just the two rows below; the
        ' Finally block deletes the KA rows again, which leaves no KA menu rows behind.
        Sql("DELETE FROM ADMEN WHERE VERFAHREN = ?", "KA")
        ' An M row at menu level 1 whose sub-level is 2, and a T row at level 2; the test expects
        ' the T row as the only child node of the M row's node.
        Sql("INSERT INTO ADMEN (VERFAHREN, NAME, ART, TEXT, MEN_STUFE, UMEN_STUFE, LFD_NR) VALUES (?, ?, ?, ?, ?, ?, ?)", "KA", "KAMENU", "M", "Stammdaten", 1, 2, 1)
        Sql("INSERT INTO ADMEN (VERFAHREN, NAME, ART, TEXT, MEN_STUFE, UMEN_STUFE, LFD_NR) VALUES (?, ?, ?, ?, ?, ?, ?)", "KA", "KAMENU", "T", "Hinweis", 2, 0, 2)
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.GLMENUVERW
                        frm.Show()
                        Application.DoEvents()
                        Dim baum = Finde(Of Infragistics.Win.UltraWinTree.UltraTree)(frm, "uTreeMenu")
                        Assert.Equal("Stammdaten", CStr(baum.Nodes(0).Text))
                        Assert.Equal("Hinweis", CStr(baum.Nodes(0).Nodes(0).Text))
                    End Using
                End Sub)
            ' No message box may appear while the tree is built.
            Assert.Empty(meldungen)
        Finally
            Sql("DELETE FROM ADMEN WHERE VERFAHREN = ?", "KA")
        End Try
    End Sub

    <Fact>
    Public Sub GLADM001_findet_ein_Programm_mit_Stern_in_der_Bezeichnung()
        Anmelden()
        Sql("DELETE FROM ADPG WHERE PROGRAMM = ?", "GLTESTPGM")
        ' The description contains a literal star, and the filter "t*p" typed below has to match
        ' this program; the list must then hold exactly GLTESTPGM.
        Sql("INSERT INTO ADPG (PROGRAMM, BEZ) VALUES (?, ?)", "GLTESTPGM", "Test*Programm")
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.GLADM001
                        frm.Show()
                        Application.DoEvents()
                        Finde(Of Control)(frm, "txtFilter").Text = "t*p"
                        Application.DoEvents()
                        Dim liste = Finde(Of DataGridView)(frm, "dgvPGM")
                        ' PROGRAMM values are trimmed before comparing, because the column comes
                        ' back padded.
                        Assert.Equal({"GLTESTPGM"}, liste.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("PROGRAMM").Value).Trim()).ToArray())
                    End Using
                End Sub)
        Finally
            Sql("DELETE FROM ADPG WHERE PROGRAMM = ?", "GLTESTPGM")
        End Try
    End Sub

    <Fact>
    Public Sub GLBENUTZER_legt_einen_Benutzer_mit_Firma_1_an_der_sich_anmeldet()
        Anmelden()
        ' Both the user row and its company assignments are removed, so the save has to create
        ' both.
        Sql("DELETE FROM ADUSER WHERE BENUTZER = ?", "TESTUSR")
        Sql("DELETE FROM ADFAUSER WHERE BENUTZER = ?", "TESTUSR")
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.GLBENUTZER
                        frm.Show()
                        Application.DoEvents()
                        Klick(frm, "btnNeu")
                        Finde(Of Control)(frm, "uteBENUTZER").Text = "TESTUSR"
                        Finde(Of Control)(frm, "utePASSWORT").Text = "geheim"
                        Klick(frm, "btnSpeichern")
                        ' The first save has a user and a password but no name, so the test
                        ' expects the request for a name before it fills one in.
                        Assert.Contains("Bitte Name eingeben.", meldungen)
                        Finde(Of Control)(frm, "uteNAME").Text = "Test Benutzer"
                        ' Company 1 is ticked under procedure KA in the assignment list.
                        Dim ka = Finde(Of UltraGrid)(frm, "ugZuordnung").Rows.Cast(Of UltraGridRow)().Single(Function(r) CStr(r.Cells("VERFAHREN").Value) = "KA")
                        ' The child rows of the KA row list the companies; setting XZU on company
                        ' 1's row is what assigns that company to the new user.
                        ka.ChildBands(0).Rows.Cast(Of UltraGridRow)().Single(Function(r) CInt(r.Cells("FIRMA").Value) = 1).Cells("XZU").Value = True
                        Klick(frm, "btnSpeichern")
                    End Using
                End Sub)
            ' The new user signs on through the login dialog as BAR's start shows it: user and password (F8), then the company (F8).
            Dim app As New BAR.AppVariable("INIT") With {.dsiBS = New DataSet, .DBIBS_DSN = "DBIBS", .DBIBS_USER = "DBIBS", .DBIBS_PWD = "ibs", .DBIBS_DBTYP = "ORACLE", .KAIBS_DSN = "KAIBS", .KAIBS_USER = "KAIBS", .KAIBS_PWD = "ibs"}
            ' The user name and the password are handed over as one string; after the sign-on the
            ' test expects BENUTZER to hold the user name alone.
            BAR.AppVariable.BENUTZER = "TESTUSR¿geheim"
            ' AufrufAusDienst is set again, after the GL screen work, before the login dialog
            ' runs.
            GL.iBSVariable.GLDLLVar.AufrufAusDienst = True
            Dim ergebnis As DialogResult
            MitAntwort(DialogResult.OK,
                Sub()
                    Using login As New BAR.iBSLOGIN
                        login.Show()
                        Application.DoEvents()
                        Klick(login, "F8")
                        Klick(login, "F8")
                        ' The dialog's result is read before the Using block disposes the form.
                        ergebnis = login.DialogResult
                    End Using
                End Sub)
            Assert.Equal(DialogResult.OK, ergebnis)
            ' BENUTZER is shared on AppVariable while FIRMA is read from this instance; company 1
            ' is the one assigned on the GL screen, and it is the only one assigned.
            Assert.Equal({"TESTUSR", "1"}, {BAR.AppVariable.BENUTZER, CStr(app.FIRMA)})
        Finally
            Sql("DELETE FROM ADUSER WHERE BENUTZER = ?", "TESTUSR")
            Sql("DELETE FROM ADFAUSER WHERE BENUTZER = ?", "TESTUSR")
        End Try
    End Sub

    <Fact>
    Public Sub GLBENUTZER_speichert_die_Firma_bei_zwei_Verfahren_nur_einmal()
        Anmelden()
        Sql("DELETE FROM ADUSER WHERE BENUTZER = ?", "TESTUSR")
        Sql("DELETE FROM ADFAUSER WHERE BENUTZER = ?", "TESTUSR")
        ' A second procedure, BB, is registered in GLPARAM, so the assignment grid holds two
        ' procedures while the company is ticked under KA only.
        Sql("INSERT INTO GLPARAM (FIRMA, IDENT, SO_NR, DATEN) VALUES (?, ?, ?, ?)", 0, "VERFAHREN", "BB", "Baubuchhaltung")
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.GLBENUTZER
                        frm.Show()
                        Application.DoEvents()
                        Klick(frm, "btnNeu")
                        Finde(Of Control)(frm, "uteBENUTZER").Text = "TESTUSR"
                        Finde(Of Control)(frm, "utePASSWORT").Text = "geheim"
                        Finde(Of Control)(frm, "uteNAME").Text = "Test Benutzer"
                        Dim ka = Finde(Of UltraGrid)(frm, "ugZuordnung").Rows.Cast(Of UltraGridRow)().Single(Function(r) CStr(r.Cells("VERFAHREN").Value) = "KA")
                        ka.ChildBands(0).Rows.Cast(Of UltraGridRow)().Single(Function(r) CInt(r.Cells("FIRMA").Value) = 1).Cells("XZU").Value = True
                        Klick(frm, "btnSpeichern")
                    End Using
                End Sub)
            ' A failed save shows a message that starts with "Fehler beim Speichern"; none may
            ' appear.
            Assert.DoesNotContain(meldungen, Function(m) m.StartsWith("Fehler beim Speichern"))
            ' Exactly one ADFAUSER row for KA must exist, so the company is not written once per
            ' procedure listed.
            Assert.Equal(1, Sql("SELECT FIRMA FROM ADFAUSER WHERE BENUTZER = ? AND VERFAHREN = ?", "TESTUSR", "KA").Rows.Count)
        Finally
            Sql("DELETE FROM ADUSER WHERE BENUTZER = ?", "TESTUSR")
            Sql("DELETE FROM ADFAUSER WHERE BENUTZER = ?", "TESTUSR")
            Sql("DELETE FROM GLPARAM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ?", 0, "VERFAHREN", "BB")
        End Try
    End Sub

    <Fact>
    Public Sub GLFIRMA_legt_eine_Firma_an_und_verlangt_die_Kurzbezeichnung()
        Anmelden()
        ' Company 98 is removed so the save creates it; the Finally block removes it again.
        Sql("DELETE FROM GLFIRMA WHERE FIRMA = ?", 98)
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.GLFIRMA
                        frm.Show()
                        Application.DoEvents()
                        Klick(frm, "btnNeu")
                        ' The company number is set late-bound; the first save without a short
                        ' name must bring the request for one.
                        CType(Finde(Of Control)(frm, "uneFIRMA"), Object).Value = 98
                        Klick(frm, "btnSpeichern")
                        Assert.Contains("Bitte Kurzbezeichnung eingeben.", meldungen)
                        ' Each entry pairs a control name with the text typed into it; they are
                        ' filled in order, one at a time.
                        For Each feld In {({"uteKBEZ", "TBAU"}), ({"uteBEZ1", "Testbau AG"}), ({"uteSTRASSE", "Hauptstr. 1"}), ({"utePLZ", "10115"}), ({"uteORT", "Berlin"})}
                            ' Typed field by field: leaving the unknown postcode opens GLPLZSuchen, which finds nothing and closes.
                            Finde(Of Control)(frm, feld(0)).Focus()
                            ' Focusing before writing means that focusing the next field leaves
                            ' this one, so the screen's leave handling runs for each field, the
                            ' postcode among them.
                            Finde(Of Control)(frm, feld(0)).Text = feld(1)
                            Application.DoEvents()
                        Next
                        ' The postcode lookup opens and closes a dialog; afterwards the window
                        ' must still accept input.
                        Assert.True(Bedienbar(frm))
                        CType(Finde(Of Control)(frm, "ucboLKZ"), Object).Value = "D"
                        ' Each entry pairs an option set with its value: legal form K and the
                        ' bookkeeping choices E and E.
                        For Each wahl In {({"uosRECHTSFORM", "K"}), ({"uosKZ_FIBU", "E"}), ({"uosKZ_BEBU", "E"})}
                            CType(Finde(Of Control)(frm, wahl(0)), Object).Value = wahl(1)
                        Next
                        Klick(frm, "btnSpeichern")
                    End Using
                End Sub)
            Dim firma = Sql("SELECT KBEZ, BEZ1, ORT, LKZ FROM GLFIRMA WHERE FIRMA = ?", 98).Rows(0)
            ' The four columns are trimmed and compared in the selected order: short name, name,
            ' town, country.
            Assert.Equal({"TBAU", "Testbau AG", "Berlin", "D"}, firma.ItemArray.Select(Function(w) CStr(w).Trim()).ToArray())
        Finally
            Sql("DELETE FROM GLFIRMA WHERE FIRMA = ?", 98)
        End Try
    End Sub

    ' GLFIRMA opens on the sample company: a changed street is saved, and its country D stays.
    <Fact>
    Public Sub GLFIRMA_speichert_die_geaenderte_Musterfirma_mit_ihrem_Land()
        Anmelden()
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.GLFIRMA
                        frm.Show()
                        Application.DoEvents()
                        Finde(Of Control)(frm, "uteSTRASSE").Focus()
                        ' The street is the only change; the country D must come through the save
                        ' unchanged.
                        Finde(Of Control)(frm, "uteSTRASSE").Text = "Nebenweg 2"
                        Application.DoEvents()
                        Klick(frm, "btnSpeichern")
                    End Using
                End Sub)
            ' No message box may appear during the save.
            Assert.Empty(meldungen)
            Assert.Equal({"Nebenweg 2", "D"}, Sql("SELECT STRASSE, LKZ FROM GLFIRMA WHERE FIRMA = ?", 1).Rows(0).ItemArray.Select(Function(w) CStr(w).Trim()).ToArray())
        Finally
            ' The street and country of company 1 are written back to the values the test expects
            ' the sample company to hold.
            Sql("UPDATE GLFIRMA SET STRASSE = ?, LKZ = ? WHERE FIRMA = ?", "Hauptstraße 1", "D", 1)
        End Try
    End Sub

    ' GLFIRMA: a new company saved without a legal form or bookkeeping choice is written.
    <Fact>
    Public Sub GLFIRMA_speichert_eine_neue_Firma_ohne_Rechtsform()
        Anmelden()
        ' Company 97 is removed first; the test sets neither legal form nor bookkeeping options
        ' before saving.
        Sql("DELETE FROM GLFIRMA WHERE FIRMA = ?", 97)
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.GLFIRMA
                        frm.Show()
                        Application.DoEvents()
                        Klick(frm, "btnNeu")
                        CType(Finde(Of Control)(frm, "uneFIRMA"), Object).Value = 97
                        For Each feld In {({"uteKBEZ", "OHNE"}), ({"uteBEZ1", "Ohne Rechtsform"}), ({"uteSTRASSE", "Weg 3"}), ({"utePLZ", "10115"}), ({"uteORT", "Berlin"})}
                            Finde(Of Control)(frm, feld(0)).Focus()
                            Finde(Of Control)(frm, feld(0)).Text = feld(1)
                            Application.DoEvents()
                        Next
                        CType(Finde(Of Control)(frm, "ucboLKZ"), Object).Value = "D"
                        Klick(frm, "btnSpeichern")
                    End Using
                End Sub)
            ' One row for company 97 is enough: the check is that the save writes the company at
            ' all.
            Assert.Equal(1, Sql("SELECT KBEZ FROM GLFIRMA WHERE FIRMA = ?", 97).Rows.Count)
        Finally
            Sql("DELETE FROM GLFIRMA WHERE FIRMA = ?", 97)
        End Try
    End Sub

    ' GLFIRMADRUCKEN, as GLFIRMA's print button opens it: the sample company, which has no
    ' cost-accounting company, goes into the company list.
    <Fact>
    Public Sub GLFIRMADRUCKEN_druckt_die_Musterfirma_ohne_Kostenrechnungsfirma()
        Anmelden()
        ' A new folder under the temp path, named with a GUID, so parallel or repeated runs do not
        ' share templates.
        Dim vorlagen = Path.Combine(Path.GetTempPath(), "glfirma" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(vorlagen, "STANDARD"))
        ' The template lookup searches STANDARD for a file named after the program; one small file
        ' there is enough for the dialog to offer a template.
        File.WriteAllText(Path.Combine(vorlagen, "STANDARD", "GLFIRMADRUCKEN.LST"), "UserData=Firmenliste")
        ' The template folder is read from the shared settings, which Anmelden resets at the start
        ' of the next test.
        GL.iBSVariable.GLDLLVar.PfadLLVorlagen = vorlagen
        Dim firmen As DataTable = Nothing
        Try
            ' This timer keeps running while the screen is open: whenever the template dialog is
            ' visible it picks PDF output and clicks OK.
            Using dialog As New Timer With {.Interval = 300}
                AddHandler dialog.Tick,
                    Sub()
                        Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "DRLLVorlage" AndAlso f.Visible)
                        If dlg Is Nothing Then Return
                        CType(Finde(Of Control)(dlg, "uosAusgabeFormat"), Object).Value = "PDF"
                        Klick(dlg, "btnOK")
                    End Sub
                dialog.Start()
                MitAntwort(DialogResult.OK,
                    Sub()
                        Using frm As New GL.GLFIRMADRUCKEN
                            frm.Show()
                            Application.DoEvents()
                            ' The grid's context-menu entry tsmiCheck is clicked before OK;
                            ' afterwards the test expects company 1 alone in the print data.
                            Finde(Of UltraGrid)(frm, "ugFirma").ContextMenuStrip.Items("tsmiCheck").PerformClick()
                            Klick(frm, "btnOK")
                            ' The print data set is the form's private field LLdsDRUCK; its FIRMA
                            ' table is taken before the form is disposed.
                            firmen = CType(frm.GetType().GetField("LLdsDRUCK", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), DataSet).Tables("FIRMA")
                        End Using
                    End Sub)
            End Using
            Assert.Equal({"1"}, firmen.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("FIRMA"))).ToArray())
        Finally
            ' The template folder and its contents are deleted recursively.
            Directory.Delete(vorlagen, True)
        End Try
    End Sub

    <Fact>
    Public Sub FISTEUERSCHLUESSEL_listet_die_Steuerschluessel_mit_ihren_Konten()
        Anmelden()
        ' Tax key 97 of group GLOBAL is recreated with tax account 1576, and the Finally block
        ' removes it.
        Sql("DELETE FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?", 1, "GLOBAL", 97)
        Sql("INSERT INTO GLSL_UST (FIRMA, GRP, SL_UST, BEZ, SATZ, KTO_STEUER) VALUES (?, ?, ?, ?, ?, ?)", 1, "GLOBAL", 97, "Vorsteuer 19 %", 19, 1576)
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.FISTEUERSCHLUESSEL
                        frm.Show()
                        Application.DoEvents()
                        Dim zeile = Finde(Of UltraGrid)(frm, "ugAnzeige").Rows.Cast(Of UltraGridRow).Single(Function(r) CInt(r.Cells("SL_UST").Value) = 97)
                        ' The list must show the key's tax account, read from the row of key 97
                        ' alone.
                        Assert.Equal(1576, CInt(zeile.Cells("KTO_STEUER").Value))
                    End Using
                End Sub)
        Finally
            Sql("DELETE FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?", 1, "GLOBAL", 97)
        End Try
    End Sub

    <Fact>
    Public Sub GLADRESSEN_legt_zwei_Adressen_nacheinander_an_die_erste_mit_Ansprechpartner()
        Anmelden()
        ' AufrufAusDienst is turned off after Anmelden has set it, before GLADRESSEN opens.
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = False
        ' Contacts are deleted before their addresses, because the sub-select finds them through
        ' GLADRES; deleting the addresses first would leave their contacts behind.
        Sql("DELETE FROM GLADAP WHERE IDENT IN (SELECT IDENT FROM GLADRES WHERE NAME1 LIKE ?)", "Neubau Test%")
        Sql("DELETE FROM GLADRES WHERE NAME1 LIKE ?", "Neubau Test%")
        Try
            ' The contact dialog opens modally from the address list: its entries are made by a timer.
            Using dialog As New Timer With {.Interval = 300}
                AddHandler dialog.Tick,
                    Sub()
                        Dim ap = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "GLANSPRECHPARTNER" AndAlso f.Visible)
                        If ap Is Nothing Then Return
                        ' The timer stops at the first contact dialog it finds, so exactly one
                        ' contact is entered.
                        dialog.Stop()
                        Finde(Of Control)(ap, "uteNAME").Text = "Muster"
                        Klick(ap, "btnSpeichern")
                    End Sub
                dialog.Start()
                MitAntwort(DialogResult.OK,
                    Sub()
                        Using frm As New GL.GLADRESSEN
                            frm.Show()
                            Application.DoEvents()
                            For Each name In {"Neubau Test KG", "Neubau Test GmbH"}
                                Klick(frm, "btnNeu")
                                Finde(Of Control)(frm, "uteNAME1").Text = name
                                Klick(frm, "btnSpeichern")
                                ' The first save of each address lacks the country kind and brings
                                ' the request for it. On the second address the text is already in
                                ' meldungen, so this check passes then even without a new message.
                                Assert.Contains("Bitte Inland / EU-Land / Ausland eingeben", meldungen)
                                ' Value "1" is set on uosKZ_LAND before the second save.
                                CType(Finde(Of Control)(frm, "uosKZ_LAND"), Object).Value = "1"
                                Klick(frm, "btnSpeichern")
                                ' Only the KG address gets a contact; the GmbH must end up with
                                ' none.
                                If name.EndsWith("KG") Then
                                    ' The saved address is the list's active row: its contact cell adds a contact.
                                    Dim grid = Finde(Of UltraGrid)(frm, "ugAnzeige")
                                    ' The active row's index is used because the saved address is
                                    ' the one just saved, wherever the list sorts it.
                                    KlickeZelle(grid, grid.ActiveRow.Index, "XADAP")
                                End If
                            Next
                        End Using
                    End Sub)
            End Using
            Assert.DoesNotContain(meldungen, Function(m) m.Contains("Exception"))
            ' The correlated sub-select counts the contacts of each address.
            Dim adressen = Sql("SELECT NAME1, (SELECT COUNT(*) FROM GLADAP WHERE GLADAP.IDENT = GLADRES.IDENT) FROM GLADRES WHERE NAME1 LIKE ? ORDER BY NAME1", "Neubau Test%")
            ' ORDER BY NAME1 sorts "Neubau Test GmbH" before "Neubau Test KG", so the expected
            ' pairs are "Neubau Test GmbH 0" and then "Neubau Test KG 1".
            Assert.Equal({"Neubau Test GmbH 0", "Neubau Test KG 1"}, adressen.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim() & " " & CStr(r(1))).ToArray())
        Finally
            Sql("DELETE FROM GLADAP WHERE IDENT IN (SELECT IDENT FROM GLADRES WHERE NAME1 LIKE ?)", "Neubau Test%")
            Sql("DELETE FROM GLADRES WHERE NAME1 LIKE ?", "Neubau Test%")
        End Try
    End Sub

    ' GLADRESSEN's "Adresse auf Karte anzeigen" on an address hands its map address to the machine's
    ' opener (xdg-open, which hands it to $BROWSER, here a script that writes down what it was given),
    ' with no error box.
    <Fact>
    Public Sub GLADRESSEN_zeigt_die_Adresse_auf_der_Karte()
        Anmelden()
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = False
        ' A fixed folder name, with no GUID; the result file from an earlier run is removed below.
        Dim ordner = Path.Combine(Path.GetTempPath(), "glkarte")
        Directory.CreateDirectory(ordner)
        Dim geoeffnet = Path.Combine(ordner, "geoeffnet")
        ' File.Delete does not fail when the file is missing; removing it makes the wait below see
        ' only this run's file.
        File.Delete(geoeffnet)
        Dim oeffner = Path.Combine(ordner, "browser")
        ' The script writes its arguments, followed by a line end, into the result file.
        File.WriteAllText(oeffner, "#!/bin/sh" & vbLf & "echo ""$@"" > " & geoeffnet & vbLf)
        ' The script is made executable before anything tries to run it.
        Process.Start("chmod", "+x " & oeffner).WaitForExit()
        ' The previous BROWSER value is kept so the Finally block can put it back.
        Dim pfad = Environment.GetEnvironmentVariable("BROWSER")
        Environment.SetEnvironmentVariable("BROWSER", oeffner)
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.GLADRESSEN
                        frm.Show()
                        Application.DoEvents()
                        Klick(frm, "btnNeu")
                        ' Each entry is "control=text", split at '='; the texts used contain no
                        ' '='.
                        For Each feld In {"uteNAME1=Karte Test GmbH", "uteSTR=Hauptstr 5", "utePLZ_STR=70173", "uteORT=Stuttgart"}
                            Finde(Of Control)(frm, feld.Split("="c)(0)).Text = feld.Split("="c)(1)
                        Next
                        CType(Finde(Of Control)(frm, "uosKZ_LAND"), Object).Value = "1"
                        Klick(frm, "btnSpeichern")
                        ' tsbKarte is reached as a non-public property of the form and clicked as
                        ' a toolbar item.
                        CType(frm.GetType().GetProperty("tsbKarte", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm), ToolStripItem).PerformClick()
                        Application.DoEvents()
                    End Using
                End Sub)
        Finally
            Environment.SetEnvironmentVariable("BROWSER", pfad)
            Sql("DELETE FROM GLADRES WHERE NAME1 = ?", "Karte Test GmbH")
        End Try
        ' The opener runs as a separate process, so the file is polled every 200 ms for up to ten
        ' seconds.
        Dim bis = Now.AddSeconds(10)
        Do Until File.Exists(geoeffnet) OrElse Now > bis
            Threading.Thread.Sleep(200)
        Loop
        Assert.Empty(meldungen)
        ' The map address is built from street, postcode and town: the blank in "Hauptstr 5"
        ' becomes '+', and the three parts are joined by an encoded plus sign, "%2b". The test
        ' checks the whole address passed to the script.
        Assert.Equal("http://maps.google.de/?&ie=iso&hl=de&q=Hauptstr+5%2b70173%2bStuttgart", File.ReadAllText(geoeffnet).Trim)
    End Sub

    ' GLADRESSEN: a postcode with a leading zero (sample GLPLZ row), typed in a new address, fills its town when the field is left.
    <Fact>
    Public Sub GLADRESSEN_fuellt_zur_Postleitzahl_mit_fuehrender_Null_den_Ort()
        Anmelden()
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = False
        MitAntwort(DialogResult.OK,
            Sub()
                Using frm As New GL.GLADRESSEN
                    frm.Show()
                    Application.DoEvents()
                    Klick(frm, "btnNeu")
                    ' The postcode is typed into a focused field; focusing the town field
                    ' afterwards leaves it, and leaving it starts the lookup.
                    Finde(Of Control)(frm, "utePLZ_STR").Focus()
                    Finde(Of Control)(frm, "utePLZ_STR").Text = "04109"
                    Application.DoEvents()
                    Finde(Of Control)(frm, "uteORT").Focus()
                    Application.DoEvents()
                    ' The postcode must keep its leading zero, and the town must be filled from
                    ' the sample row.
                    Assert.Equal({"04109", "Leipzig"}, {Finde(Of Control)(frm, "utePLZ_STR").Text, Finde(Of Control)(frm, "uteORT").Text})
                End Using
            End Sub)
    End Sub

    ' GLADRESSEN, tab "Bankverbindungen": the start of a bank code of the sample bank list, typed into the
    ' new bank row's BLZ cell and left with Tab, is looked up as the edit ends: its one bank fills the row.
    <Fact>
    Public Sub GLADRESSEN_fuellt_zur_getippten_Bankleitzahl_die_Bank()
        Anmelden()
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = False
        ' The bank as the sample list holds it (GLBLZEINLESEN's test replaces the list).
        Sql("DELETE FROM GLBANKDB WHERE BLZ = ?", "37040044")
        Sql("INSERT INTO GLBANKDB (BLZ, LFDNR, VKBEZ, PLZ, ORT, BIC, KZ_BLZ_EIGEN) VALUES (?, ?, ?, ?, ?, ?, ?)", "37040044", "000001", "Commerzbank", "50667", "Köln", "COBADEFFXXX", 1)
        MitAntwort(DialogResult.OK,
            Sub()
                Using frm As New GL.GLADRESSEN
                    frm.Show()
                    Application.DoEvents()
                    Klick(frm, "btnNeu")
                    Dim reiter As Object = Finde(Of Control)(frm, "utcPGM")
                    ' The bank tab is chosen late-bound by its key.
                    reiter.SelectedTab = reiter.Tabs("BANKVERB")
                    Application.DoEvents()
                    Dim grid = Finde(Of UltraGrid)(frm, "ugBANKVERB")
                    Dim view = grid.Controls.OfType(Of DataGridView)().Single()
                    view.Focus()
                    ' The last row of the inner DataGridView is its add row; the bank code is
                    ' typed into its BLZ cell.
                    view.CurrentCell = view("BLZ", view.RowCount - 1)
                    view.BeginEdit(True)
                    view.EditingControl.Text = "3704"
                    ' Tab is sent to the editing control, and that ends the edit in the way that
                    ' runs the lookup.
                    B07Tests.Taste(view.EditingControl, Keys.Tab)
                    Application.DoEvents()
                    ' Row 0 must carry the full code and, in T_BLZ, the bank's name followed by
                    ' its town.
                    Assert.Equal({"37040044", "Commerzbank Köln"}, {grid.Rows(0).Cells("BLZ").Text, grid.Rows(0).Cells("T_BLZ").Text})
                End Using
            End Sub)
        Assert.Empty(meldungen)
    End Sub

    <Fact>
    Public Sub GLADRESSENBRIEF_meldet_die_fehlende_Vorlage_und_schreibt_mit_Vorlage_die_Briefe_der_markierten_Adressen()
        Anmelden()
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = False
        ' Two addresses with IDENTs 990061 and 990062 and status A are recreated; the letters are
        ' expected for exactly these two.
        Sql("DELETE FROM GLADRES WHERE IDENT IN (?, ?)", 990061, 990062)
        Sql("INSERT INTO GLADRES (IDENT, NAME1, STATUS) VALUES (?, ?, ?)", 990061, "Brief Test A", "A")
        Sql("INSERT INTO GLADRES (IDENT, NAME1, STATUS) VALUES (?, ?, ?)", 990062, "Brief Test B", "A")
        ' An empty folder, used first as the template folder so that no template exists.
        Dim leer = Path.Combine(Path.GetTempPath(), "glbrief" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(leer)
        ' The PDF's name and place are fixed. It is deleted first, so the size check below refers
        ' to this run.
        Dim pdf = Path.Combine(Path.GetTempPath(), "IBS-GLADRESSENBRIEF0.PDF")
        File.Delete(pdf)
        Dim serie As DataTable = Nothing
        Try
            ' The template dialog: PDF chosen, OK.
            Using dialog As New Timer With {.Interval = 300}
                AddHandler dialog.Tick,
                    Sub()
                        Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "DRLLVorlage" AndAlso f.Visible)
                        If dlg Is Nothing Then Return
                        CType(Finde(Of Control)(dlg, "uosAusgabeFormat"), Object).Value = "PDF"
                        Klick(dlg, "btnOK")
                    End Sub
                dialog.Start()
                MitAntwort(DialogResult.OK,
                    Sub()
                        ' As GLADRESSEN's menu (Serienbriefe und Aufkleber) starts it; the template folder is the global setting's.
                        Using frm As New GL.GLADRESSENBRIEF
                            frm.Show()
                            Application.DoEvents()
                            Dim auswahl = Finde(Of UltraGrid)(frm, "ugAuswahl")
                            For Each ident In {990061, 990062}
                                ' A click into each address's NAME1 cell marks it; the row index
                                ' comes from the row whose IDENT matches.
                                KlickeZelle(auswahl, auswahl.Rows.Cast(Of UltraGridRow)().Single(Function(r) CInt(r.Cells("IDENT").Value) = ident).Index, "NAME1")
                            Next
                            ' The empty folder is set after the screen has opened; the test
                            ' expects the output step to read the folder at the time of the click.
                            GL.iBSVariable.GLDLLVar.PfadLLVorlagen = leer
                            Klick(frm, "btnAusgabe")
                            Assert.Contains("Es gibt keine Vorlage für >GLADRESSENBRIEF<", meldungen)
                            ' After the missing-template message, the window must still accept
                            ' input for the second output.
                            Assert.True(Bedienbar(frm))
                            ' The login file lies in db/out, so two GetDirectoryName calls give
                            ' db; the templates are under db/ka_home/DRUCKVORLAGEN.
                            GL.iBSVariable.GLDLLVar.PfadLLVorlagen = Path.Combine(Path.GetDirectoryName(Path.GetDirectoryName(LoginXml)), "ka_home", "DRUCKVORLAGEN")
                            Klick(frm, "btnAusgabe")
                            ' The letter data is the form's private field LLdsDRUCK; its Serie
                            ' table is taken before disposal.
                            serie = CType(frm.GetType().GetField("LLdsDRUCK", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), DataSet).Tables("Serie")
                        End Using
                    End Sub)
            End Using
            Assert.DoesNotContain(meldungen, Function(m) m.Contains("Exception"))
            ' The names are sorted before comparing, so the order in which the letters were
            ' produced does not matter.
            Assert.Equal({"Brief Test A", "Brief Test B"}, serie.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Name_1"))).OrderBy(Function(n) n).ToArray())
            ' FileInfo.Length fails when the file is missing, so this also checks that the PDF
            ' exists.
            Assert.True(New FileInfo(pdf).Length > 0)
        Finally
            Sql("DELETE FROM GLADRES WHERE IDENT IN (?, ?)", 990061, 990062)
            Directory.Delete(leer, True)
        End Try
    End Sub

    ' GLADRESSENBRIEF, tab of the texts: "Neuer Text" opens the name cell of the text list's add row
    ' for typing; the name typed there, then the letter typed into the editor and "Text speichern"
    ' save a new text, which the list shows again.
    <Fact>
    Public Sub GLADRESSENBRIEF_speichert_einen_neuen_Text_aus_der_Neuzeile()
        Anmelden()
        ' All texts of GLADRESSENBRIEF are removed, so the list must end with the one text saved
        ' here.
        Sql("DELETE FROM GLRTFTEXT WHERE PROGRAMM = ?", "GLADRESSENBRIEF")
        Dim liste As String() = Nothing
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.GLADRESSENBRIEF
                        frm.Show()
                        Application.DoEvents()
                        Dim texte = Finde(Of UltraGrid)(frm, "ugTexte")
                        Dim reiter As Object = Finde(Of Control)(frm, "utcPGM")
                        ' Tabs(1) is the second tab, the one with the text list.
                        reiter.SelectedTab = reiter.Tabs(1)
                        Application.DoEvents()
                        Klick(frm, "btnNeu")
                        ' After Neu, a cell of the text grid has to be in edit mode and hold the
                        ' focus; otherwise typing would reach no cell.
                        Dim zelle As Control = texte.Controls.OfType(Of DataGridView)().Single().EditingControl
                        Assert.True(zelle IsNot Nothing AndAlso zelle.Focused, "Neuer Text: no cell takes the keys")
                        zelle.Text = "Testbrief"
                        Dim editor = Finde(Of Control)(frm, "LLRTFCTexte")
                        ' The editor takes the focus before its text is set, which moves the focus
                        ' out of the name cell.
                        editor.Focus()
                        Application.DoEvents()
                        editor.Text = "Sehr geehrte Damen und Herren"
                        Klick(frm, "btnTextSpeichern")
                        liste = texte.Rows.Cast(Of UltraGridRow)().Select(Function(r) CStr(r.Cells("BEZ").Value)).ToArray()
                    End Using
                End Sub)
            ' Messages containing "Exception" or "position" count as failures of the save.
            Assert.DoesNotContain(meldungen, Function(m) m.Contains("Exception") OrElse m.Contains("position"))
            Assert.Equal({"Testbrief"}, liste)
            ' The stored RTF must contain the typed letter.
            Assert.Contains("Sehr geehrte", CStr(Sql("SELECT RTFTEXT FROM GLRTFTEXT WHERE PROGRAMM = ? AND BEZ = ?", "GLADRESSENBRIEF", "Testbrief").Rows(0)(0)))
        Finally
            Sql("DELETE FROM GLRTFTEXT WHERE PROGRAMM = ?", "GLADRESSENBRIEF")
        End Try
    End Sub

    <Fact>
    Public Sub GLLIZENZ_aus_dem_Hauptmenue_meldet_das_fehlende_Kundenkuerzel_und_laesst_die_Fenster_bedienbar()
        Anmelden()
        ' AufrufAusDienst is turned off before the main menu runs the entry.
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = False
        MitAntwort(DialogResult.OK,
            Sub()
                ' The main menu's entry, with a window of the program open.
                Using menu As New BAR.iBSMENU, offen As New Form
                    ' A second program window is shown, so the check below covers a window other
                    ' than the one the menu entry opens.
                    offen.Show()
                    ' The menu entry is clicked through the menu form's member; no main window has
                    ' to be shown for that.
                    menu.tsm_GLLIZENZ.PerformClick()
                    Application.DoEvents()
                    ' The other window must still accept input after the licence screen's message.
                    Assert.True(Bedienbar(offen))
                End Using
            End Sub)
        ' Exactly one message, the missing customer abbreviation; any other box fails the test.
        Assert.Equal({"Kundenkürzel ist nicht hinterlegt."}, meldungen)
    End Sub

    <Fact>
    Public Sub GLPGMVERW_legt_ein_Programm_in_der_Neuzeile_an_und_verlangt_den_Namen()
        Anmelden()
        Sql("DELETE FROM ADPG WHERE PROGRAMM = ?", "GLTESTPGM")
        ' The number of programs before the test; the last check allows exactly one more.
        Dim vorher = Sql("SELECT PROGRAMM FROM ADPG").Rows.Count
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    ' As GLMENUVERW and GLADM001 open it (btnPGM).
                    Using frm As New GL.GLPGMVERW With {.EincnnStrgDBIBS = GL.iBSVariable.GLDLLVar.cnnStrgDBIBS, .EinVERFAHREN = "KA"}
                        frm.Show()
                        Application.DoEvents()
                        Dim grid = Finde(Of UltraGrid)(frm, "ugDaten")
                        Klick(frm, "btnNeu")
                        Dim speichern = CType(Finde(Of ToolStrip)(frm, "toolstripPGM").Items("tsbSpeichern"), ToolStripButton)
                        ' The description is set on the active row, the row Neu provides, while
                        ' PROGRAMM stays empty for the first save.
                        grid.ActiveRow.Cells("BEZ").Value = "Testprogramm"
                        speichern.PerformClick()
                        Application.DoEvents()
                        ' The first save without a program name must bring this message.
                        Assert.Contains("Programm muss eingegeben werden !", meldungen)
                        grid.ActiveRow.Cells("PROGRAMM").Value = "GLTESTPGM"
                        speichern.PerformClick()
                        Application.DoEvents()
                    End Using
                End Sub)
            Dim pgm = Sql("SELECT BEZ, AUFRUF_TYP, U_VERSION FROM ADPG WHERE PROGRAMM = ?", "GLTESTPGM").Rows(0)
            ' AUFRUF_TYP "DOTNET" and U_VERSION "!" are not entered here; the test expects the
            ' save to fill them.
            Assert.Equal({"Testprogramm", "DOTNET", "!"}, pgm.ItemArray.Select(Function(w) CStr(w).Trim()).ToArray())
            ' The add row the screen opens with and the one "Neu" asks for are one row: nothing else is written.
            Assert.Equal(vorher + 1, Sql("SELECT PROGRAMM FROM ADPG").Rows.Count)
        Finally
            Sql("DELETE FROM ADPG WHERE PROGRAMM = ?", "GLTESTPGM")
        End Try
    End Sub

    <Fact>
    Public Sub GLPWDVERW_aendert_das_Passwort_erst_bei_gleicher_Bestaetigung()
        Anmelden()
        ' The password screen works on the current user, so Benutzer is switched to the test user
        ' after Anmelden.
        GL.iBSVariable.GLDLLVar.Benutzer = "PWDTEST"
        Sql("DELETE FROM ADUSER WHERE BENUTZER = ?", "PWDTEST")
        Sql("DELETE FROM ADPWDHIST WHERE BENUTZER = ?", "PWDTEST")
        ' The user starts with the stored password "ALT", which the test expects to find later in
        ' the history.
        Sql("INSERT INTO ADUSER (BENUTZER, NAME, PASSWORT) VALUES (?, ?, ?)", "PWDTEST", "Passwort Test", "ALT")
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    ' As the menu entry GLPWDVERW opens it.
                    Using frm As New GL.GLPWDVERW
                        frm.Show()
                        Application.DoEvents()
                        Finde(Of Control)(frm, "uteNeu").Text = "Geheim7"
                        Finde(Of Control)(frm, "uteAbgleich").Text = "Geheim8"
                        ' OK with a confirmation that differs must not change anything; the test
                        ' expects the mismatch message.
                        Klick(frm, "btnOK")
                        Assert.Contains("Neues Passwort und Bestätigung sind verschieden.", meldungen)
                        Finde(Of Control)(frm, "uteAbgleich").Text = "Geheim7"
                        Klick(frm, "btnOK")
                    End Using
                End Sub)
            Assert.Contains("Passwort wurde erfolgreich geändert.", meldungen)
            ' Stored passwords come back padded at the end, so only the end is trimmed before
            ' checking.
            Dim neu = CStr(Sql("SELECT PASSWORT FROM ADUSER WHERE BENUTZER = ?", "PWDTEST").Rows(0)(0)).TrimEnd()
            ' The stored value is checked with KlarCode against the clear text, not compared as
            ' text; the new password must match and the rejected confirmation must not.
            Assert.True(New GL.telleRioPassWort().KlarCode("Geheim7", neu))
            Assert.False(New GL.telleRioPassWort().KlarCode("Geheim8", neu))
            ' The previous stored value moves into ADPWDHIST as it was.
            Assert.Equal("ALT", CStr(Sql("SELECT PASSWORT FROM ADPWDHIST WHERE BENUTZER = ?", "PWDTEST").Rows(0)(0)).Trim())
        Finally
            Sql("DELETE FROM ADUSER WHERE BENUTZER = ?", "PWDTEST")
            Sql("DELETE FROM ADPWDHIST WHERE BENUTZER = ?", "PWDTEST")
        End Try
    End Sub

    <Fact>
    Public Sub FISteuerschluesselKopieren_kopiert_den_Schluessel_in_eine_andere_Firma()
        Anmelden()
        ' Key 96 is removed in both companies, so the copy has to create it in company 95.
        Sql("DELETE FROM GLSL_UST WHERE FIRMA IN (?, ?) AND SL_UST = ?", 1, 95, 96)
        ' FIFIRMA rows for companies 1 and 95 are recreated, so both are known; the Finally block
        ' removes them again.
        Sql("DELETE FROM FIFIRMA WHERE FIRMA IN (?, ?)", 1, 95)
        Sql("INSERT INTO FIFIRMA (FIRMA) VALUES (?)", 1)
        Sql("INSERT INTO FIFIRMA (FIRMA) VALUES (?)", 95)
        ' The source key in company 1, with its description and tax account.
        Sql("INSERT INTO GLSL_UST (FIRMA, GRP, SL_UST, BEZ, SATZ, KTO_STEUER) VALUES (?, ?, ?, ?, ?, ?)", 1, "GLOBAL", 96, "Umsatzsteuer 7 %", 7, 1771)
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    ' FISTEUERSCHLUESSEL names its company/group, then its menu opens the copy dialog.
                    Using frm As New GL.FISTEUERSCHLUESSEL, kopie As New GL.FISteuerschluesselKopieren
                        ' The tax-key screen is shown before the copy dialog, so the copy dialog
                        ' finds its company and group.
                        frm.Show()
                        Application.DoEvents()
                        kopie.Show()
                        Application.DoEvents()
                        Dim quelle = Finde(Of UltraGrid)(kopie, "ugSL_UST").Rows.Cast(Of UltraGridRow).Single(Function(r) CInt(r.Cells("SL_UST").Value) = 96)
                        Dim ziel = Finde(Of UltraGrid)(kopie, "ugZiel").Rows.Cast(Of UltraGridRow).Single(Function(r) CInt(r.Cells("FIRMA").Value) = 95)
                        ziel.Cells("SL_UST").Value = 96
                        ' The first OK has no source row selected and must bring the question
                        ' which key to copy.
                        Klick(kopie, "btnOk")
                        Assert.Contains("Welcher Steuerschlüssel soll kopiert werden?", meldungen)
                        quelle.Selected = True
                        ' The target key is set again after the source row is selected, before the
                        ' second OK.
                        ziel.Cells("SL_UST").Value = 96
                        Klick(kopie, "btnOk")
                    End Using
                End Sub)
            Assert.Contains("Kopieren beendet.", meldungen)
            Dim kopiert = Sql("SELECT GRP, BEZ, KTO_STEUER FROM GLSL_UST WHERE FIRMA = ? AND SL_UST = ?", 95, 96).Rows(0)
            ' Group, description and account must match the source; the account compares as "1771"
            ' because every value goes through CStr and Trim.
            Assert.Equal({"GLOBAL", "Umsatzsteuer 7 %", "1771"}, kopiert.ItemArray.Select(Function(w) CStr(w).Trim()).ToArray())
        Finally
            Sql("DELETE FROM GLSL_UST WHERE FIRMA IN (?, ?) AND SL_UST = ?", 1, 95, 96)
            Sql("DELETE FROM FIFIRMA WHERE FIRMA IN (?, ?)", 1, 95)
        End Try
    End Sub

    <Fact>
    Public Sub GLMenuVerwKopieren_kopiert_ein_Menue_unter_neuem_Namen()
        Anmelden()
        ' Both the source menu GLTESTQ and the target GLTESTZ are removed, then the source's two
        ' rows are recreated.
        Sql("DELETE FROM ADMEN WHERE VERFAHREN = ? AND NAME IN (?, ?)", "KA", "GLTESTQ", "GLTESTZ")
        Sql("INSERT INTO ADMEN (VERFAHREN, NAME, ART, TEXT, MEN_STUFE, UMEN_STUFE, LFD_NR) VALUES (?, ?, ?, ?, ?, ?, ?)", "KA", "GLTESTQ", "M", "Stammdaten", 1, 2, 1)
        Sql("INSERT INTO ADMEN (VERFAHREN, NAME, ART, TEXT, MEN_STUFE, UMEN_STUFE, LFD_NR) VALUES (?, ?, ?, ?, ?, ?, ?)", "KA", "GLTESTQ", "T", "Hinweis", 2, 0, 2)
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    ' As GLMENUVERW opens it.
                    Using frm As New GL.GLMenuVerwKopieren With {.EincnnstrgDBIBS = GL.iBSVariable.GLDLLVar.cnnStrgDBIBS, .EinVERFAHREN = "KA"}
                        frm.Show()
                        Application.DoEvents()
                        ' Saving with no name entered must bring the request for a menu name.
                        Klick(frm, "btnSpeichern")
                        Assert.Contains("Bitte einen Menünamen angeben", meldungen)
                        ' The source is set to "KOPIE", then the menu to copy and the new name are
                        ' chosen.
                        CType(Finde(Of Control)(frm, "uosWoher"), Object).Value = "KOPIE"
                        CType(Finde(Of Control)(frm, "ucboKOPIE"), Object).Value = "GLTESTQ"
                        Finde(Of Control)(frm, "uteNAME").Text = "GLTESTZ"
                        Klick(frm, "btnSpeichern")
                    End Using
                End Sub)
            Assert.Contains("Menü wurde fehlerfrei angelegt", meldungen)
            ' Rows are read in LFD_NR order, so the texts compare as "Stammdaten", then "Hinweis".
            Dim kopie = Sql("SELECT TEXT, U_VERSION FROM ADMEN WHERE VERFAHREN = ? AND NAME = ? ORDER BY LFD_NR", "KA", "GLTESTZ")
            Assert.Equal({"Stammdaten", "Hinweis"}, kopie.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim()).ToArray())
            ' The copy's first row carries U_VERSION "!", which the source rows were not given.
            Assert.Equal("!", CStr(kopie.Rows(0)(1)))
        Finally
            Sql("DELETE FROM ADMEN WHERE VERFAHREN = ? AND NAME IN (?, ?)", "KA", "GLTESTQ", "GLTESTZ")
        End Try
    End Sub

    <Fact>
    Public Sub GLME_legt_eine_Mengeneinheit_an_und_verlangt_die_Art()
        Anmelden()
        Sql("DELETE FROM GLME WHERE ME IN (?, ?)", "TSK", "TST")
        ' The list must hold a unit, else the screen stays in its search.
        Sql("INSERT INTO GLME (FIRMA, ME, TEXT, ART) VALUES (?, ?, ?, ?)", 0, "TST", "Test", "L")
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.GLME
                        frm.Show()
                        Application.DoEvents()
                        Klick(frm, "btnNeu")
                        Finde(Of Control)(frm, "uteME").Text = "TSK"
                        Finde(Of Control)(frm, "uteTEXT").Text = "Teststück"
                        ' The first save has unit and text but no category, so the request for it
                        ' must come first.
                        Klick(frm, "btnSpeichern")
                        Assert.Contains("Bitte Art / Zuordnung eingeben.", meldungen)
                        CType(Finde(Of Control)(frm, "uosArt"), Object).Value = "L"
                        Klick(frm, "btnSpeichern")
                    End Using
                End Sub)
            ' The trailing underscore is needed because Me is a keyword in Visual Basic.
            Dim me_ = Sql("SELECT TEXT, ART FROM GLME WHERE ME = ?", "TSK").Rows(0)
            Assert.Equal({"Teststück", "L"}, me_.ItemArray.Select(Function(w) CStr(w).Trim()).ToArray())
        Finally
            Sql("DELETE FROM GLME WHERE ME IN (?, ?)", "TSK", "TST")
        End Try
    End Sub

    <Fact>
    Public Sub GLBARCODE_verlangt_vor_dem_Designer_die_Firmenwahl()
        Anmelden()
        MitAntwort(DialogResult.OK,
            Sub()
                Using frm As New GL.GLBARCODE
                    frm.Show()
                    Application.DoEvents()
                    ' The count is set before the right click.
                    CType(Finde(Of Control)(frm, "uneAnzahl"), Object).Value = 1
                    ' A right click on OK opens the label designer.
                    GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Finde(Of Control)(frm, "btnOK"), {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
                End Using
            End Sub)
        ' The designer must not open before the company choice is made; the message asks for it.
        Assert.Contains("Bitte geben Sie an, ob die Barcodes firmenbezogen oder firmenunabhängig sind.", meldungen)
    End Sub

    <Fact>
    Public Sub SQLEditor_fuehrt_bei_einem_zweiten_Start_waehrend_des_Laufs_nichts_doppelt_aus()
        Anmelden()
        ' Unit TSQ is recreated with TEXT "x", the start value for counting runs.
        Sql("DELETE FROM GLME WHERE ME = ?", "TSQ")
        Sql("INSERT INTO GLME (FIRMA, ME, TEXT, ART) VALUES (?, ?, ?, ?)", 0, "TSQ", "x", "L")
        Try
            ' No MitAntwort here: no message box is answered during this test.
            Using frm As New GL.SQLEditor
                frm.Show()
                Application.DoEvents()
                ' Each run appends one 'x' to the text: one run gives "xx", two runs would give
                ' "xxx".
                Finde(Of RichTextBox)(frm, "rtfSelect").Text = "UPDATE GLME SET TEXT = TEXT || 'x' WHERE ME = 'TSQ'"
                ' A second click on Start arrives while the first run is busy.
                frm.BeginInvoke(New Action(Sub() Klick(frm, "btnStart")))
                Klick(frm, "btnStart")
            End Using
            ' "xx" shows the statement ran once, although Start was clicked twice.
            Assert.Equal("xx", CStr(Sql("SELECT TEXT FROM GLME WHERE ME = ?", "TSQ").Rows(0)(0)).Trim())
        Finally
            Sql("DELETE FROM GLME WHERE ME = ?", "TSQ")
        End Try
    End Sub

    <Fact>
    Public Sub DRA00001BEZEICHNUNG_setzt_die_Bezeichnung_der_Druckdatei_mit_Kennung()
        Anmelden()
        Sql("DELETE FROM DRKOPF WHERE FIRMA = ? AND VERFAHREN = ? AND SPNR = ?", 1, "KA", 9901)
        ' Print file 9901 of company 1 and procedure KA starts with the description "Rechnung" and
        ' no mark.
        Sql("INSERT INTO DRKOPF (FIRMA, VERFAHREN, SPNR, BEZNR, BEZNR_LANG) VALUES (?, ?, ?, ?, ?)", 1, "KA", 9901, "KABRE111", "Rechnung")
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    ' As DRA00001's menu entry opens it for the active print file.
                    Using frm As New GL.DRA00001BEZEICHNUNG With {.EinVerfahren = "KA", .EinFirma = 1, .EinSPNR = 9901}
                        frm.Show()
                        Application.DoEvents()
                        Dim funktion As Object = Finde(Of Control)(frm, "uosFunktion")
                        ' The mark option starts empty, matching the stored description, which has
                        ' no mark.
                        Assert.Equal("", CStr(funktion.Value))
                        Assert.Equal("Rechnung", Finde(Of Control)(frm, "uteBEZNR_LANG").Text)
                        ' Choosing "$" and typing "Entwurf" must save "$Entwurf": the mark is put
                        ' in front of the text.
                        funktion.Value = "$"
                        Finde(Of Control)(frm, "uteBEZNR_LANG").Text = "Entwurf"
                        Klick(frm, "btnOK")
                    End Using
                End Sub)
            Assert.Equal("$Entwurf", CStr(Sql("SELECT BEZNR_LANG FROM DRKOPF WHERE FIRMA = ? AND VERFAHREN = ? AND SPNR = ?", 1, "KA", 9901).Rows(0)(0)))
        Finally
            Sql("DELETE FROM DRKOPF WHERE FIRMA = ? AND VERFAHREN = ? AND SPNR = ?", 1, "KA", 9901)
        End Try
    End Sub

    <Fact>
    Public Sub GLARCHIVIEREN_liest_den_Scan_Ordner_aus_der_SDS_INI_und_listet_ihn()
        Anmelden()
        ' The scan folder comes from the SDS INI through kernel32's GetPrivateProfileString.
        Dim ordner = Path.Combine(Path.GetTempPath(), "glarchiv" & Guid.NewGuid().ToString("N"))
        ' A scan folder with an IBS subfolder holding one file; the screen is expected to list
        ' that file.
        Directory.CreateDirectory(Path.Combine(ordner, "IBS"))
        File.WriteAllText(Path.Combine(ordner, "IBS", "scan1.pdf"), "%PDF-1.4")
        ' An INI file with section [Pfade] and key WINARCHIVSCAN naming the scan folder.
        File.WriteAllText(Path.Combine(ordner, "sds.ini"), "[Pfade]" & vbCrLf & "WINARCHIVSCAN=" & ordner & vbCrLf)
        ' The screen reads the INI named here.
        GL.iBSVariable.GLDLLVar.SDSPfadINI = Path.Combine(ordner, "sds.ini")
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.GLARCHIVIEREN
                        frm.Show()
                        Application.DoEvents()
                        Dim verzeichnis = Finde(Of Infragistics.Win.UltraWinEditors.UltraCheckEditor)(frm, "uchkVerzeichnis")
                        ' Unchecking and then checking again makes the check change even if the
                        ' box started checked, so the folder is read.
                        verzeichnis.Checked = False
                        verzeichnis.Checked = True
                        Application.DoEvents()
                        Dim dokumente = Finde(Of UltraGrid)(frm, "ugDokumente")
                        ' Single requires exactly one listed document; only the file name is
                        ' compared, since the path lies under a temp folder.
                        Assert.Equal("scan1.pdf", Path.GetFileName(CStr(dokumente.Rows.Cast(Of UltraGridRow).Single().Cells("PFAD").Value)))
                    End Using
                End Sub)
        Finally
            Directory.Delete(ordner, True)
        End Try
    End Sub

    ' GLELOMASKEN (masks of the ELO stand-in's archive): the first of two masks is deleted, then the
    ' one that takes its place; both are gone and the empty screen shows no mask.
    <Fact>
    Public Sub GLELOMASKEN_loescht_zwei_Masken_nacheinander()
        Anmelden()
        ' A new store folder for this run, named with a GUID; the environment variable points
        ' there and is cleared in the Finally block.
        Dim ablage = Path.Combine(Path.GetTempPath(), "gleloix" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("ELO_IX_STORE", ablage)
        With GL.iBSVariable.GLDLLVar
            ' The extended index-server settings are switched on, with server address and account,
            ' so the screen reads its masks from the store.
            .ELO_Erweitert = True
            .ELO_IndexserverURL = "http://localhost:9090/ix-Archiv/ix"
            .ELO_Benutzer = "IBS"
            .ELO_Passwort = "ibs"
        End With
        ' The server address, with every character invalid in a file name replaced by '_', becomes
        ' one folder name under the store.
        Dim archiv = Path.Combine(ablage, Path.GetInvalidFileNameChars().Aggregate(GL.iBSVariable.GLDLLVar.ELO_IndexserverURL, Function(n, c) n.Replace(c, "_"c)))
        Directory.CreateDirectory(archiv)
        ' One line with fields separated by semicolons; it defines mask 1, which both rows below
        ' refer to.
        File.WriteAllText(Path.Combine(archiv, "masks.txt"), "1;Eingangsrechnung;;KTO" & Environment.NewLine)
        ' Every row of GLELOMASKEN is removed, so the screen lists just the two rows inserted
        ' next.
        Sql("DELETE FROM GLELOMASKEN")
        Sql("INSERT INTO GLELOMASKEN (ID, BEZ1, ELO_MASKID) VALUES (?, ?, ?)", "ER1", "Rechnung eins", 1)
        Sql("INSERT INTO GLELOMASKEN (ID, BEZ1, ELO_MASKID) VALUES (?, ?, ?)", "ER2", "Rechnung zwei", 1)
        Try
            ' Yes answers both delete confirmations.
            MitAntwort(DialogResult.Yes,
                Sub()
                    Using frm As New GL.GLELOMASKEN
                        frm.Show()
                        Application.DoEvents()
                        Dim loeschen = Finde(Of ToolStrip)(frm, "toolstripPGM").Items("tsbLoeschen")
                        For Each id In {"ER1", "ER2"}
                            ' ER1 is shown first; after its delete the screen has to show ER2, the
                            ' row that takes its place.
                            Assert.Equal(id, Finde(Of Control)(frm, "uteID").Text.Trim())
                            loeschen.PerformClick()
                            Application.DoEvents()
                        Next
                        ' With both rows gone, the ID field must be empty.
                        Assert.Equal("", Finde(Of Control)(frm, "uteID").Text)
                    End Using
                End Sub)
            Assert.Equal(0, Sql("SELECT ID FROM GLELOMASKEN").Rows.Count)
        Finally
            ' Clearing the variable and deleting the store folder keep the next test from seeing
            ' this store.
            Environment.SetEnvironmentVariable("ELO_IX_STORE", Nothing)
            Directory.Delete(ablage, True)
        End Try
    End Sub

    <Fact>
    Public Sub GLBENUTZERKOPIEREN_legt_den_neuen_Benutzer_mit_Name_Passwort_und_Firmen_an()
        Anmelden()
        ' The table names come from a fixed list; the user names are passed as parameters.
        For Each tabelle In {"ADUSER", "ADFAUSER"}
            Sql("DELETE FROM " & tabelle & " WHERE BENUTZER IN (?, ?)", "KOPQ", "KOPZ")
        Next
        ' The source user KOPQ exists with company 1 under KA; the copy is expected to take that
        ' company over.
        Sql("INSERT INTO ADUSER (BENUTZER, NAME, PASSWORT) VALUES (?, ?, ?)", "KOPQ", "Quelle", "X")
        Sql("INSERT INTO ADFAUSER (VERFAHREN, BENUTZER, FIRMA) VALUES (?, ?, ?)", "KA", "KOPQ", 1)
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    ' As GLBENUTZER's copy entry opens it.
                    Using frm As New GL.GLBENUTZERKOPIEREN
                        frm.Show()
                        Application.DoEvents()
                        Finde(Of Control)(frm, "uteBENUTZER").Text = "KOPZ"
                        Finde(Of Control)(frm, "uteNAME").Text = "Ziel Name"
                        Finde(Of Control)(frm, "utePASSWORT").Text = "Pw1"
                        ' OK without a source user chosen must bring the request to choose exactly
                        ' one.
                        Klick(frm, "btnOK")
                        Assert.Contains("Bitte genau einen Benutzer zum Kopieren auswählen!", meldungen)
                        Dim quelle = Finde(Of UltraGrid)(frm, "ugBenutzer").Rows.Cast(Of UltraGridRow).Single(Function(r) CStr(r.Cells("BENUTZER").Value) = "KOPQ")
                        ' The row is both activated and selected before the second OK.
                        quelle.Activated = True
                        quelle.Selected = True
                        Klick(frm, "btnOK")
                    End Using
                End Sub)
            Assert.Contains("Kopieren fehlerfrei durchgeführt.", meldungen)
            Dim neu = Sql("SELECT NAME, PASSWORT FROM ADUSER WHERE BENUTZER = ?", "KOPZ").Rows(0)
            Assert.Equal("Ziel Name", CStr(neu(0)).Trim())
            ' The new user's password is stored so that KlarCode accepts "Pw1".
            Assert.True(New GL.telleRioPassWort().KlarCode("Pw1", CStr(neu(1)).TrimEnd()))
            Assert.Equal(1, CInt(Sql("SELECT FIRMA FROM ADFAUSER WHERE BENUTZER = ? AND VERFAHREN = ?", "KOPZ", "KA").Rows(0)(0)))
        Finally
            For Each tabelle In {"ADUSER", "ADFAUSER"}
                Sql("DELETE FROM " & tabelle & " WHERE BENUTZER IN (?, ?)", "KOPQ", "KOPZ")
            Next
        End Try
    End Sub

    <Fact>
    Public Sub GLBENUTZERKOPIEREN_kopiert_beim_zweiten_Benutzer_nur_dessen_Einstellungen()
        Anmelden()
        ' Settings in GLEINSTELL are removed as well, for all four users.
        For Each tabelle In {"ADUSER", "ADFAUSER", "GLEINSTELL"}
            Sql("DELETE FROM " & tabelle & " WHERE BENUTZER IN (?, ?, ?, ?)", "KOPQ", "KOPR", "KOPZ", "KOPY")
        Next
        For Each quelle In {"KOPQ", "KOPR"}
            Sql("INSERT INTO ADUSER (BENUTZER, NAME, PASSWORT) VALUES (?, ?, ?)", quelle, "Quelle", "X")
            ' Each source user gets one setting named after it, so the copied settings show whose
            ' they are.
            Sql("INSERT INTO GLEINSTELL (FIRMA, IDENT, PROGRAMM, BENUTZER) VALUES (?, ?, ?, ?)", 1, "IDENT_" & quelle, "GLTEST", quelle)
        Next
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.GLBENUTZERKOPIEREN
                        frm.Show()
                        Application.DoEvents()
                        ' Two copies in a row on the same screen: KOPQ to KOPZ, then KOPR to KOPY.
                        For Each paar In {({"KOPQ", "KOPZ"}), ({"KOPR", "KOPY"})}
                            Dim quelle = Finde(Of UltraGrid)(frm, "ugBenutzer").Rows.Cast(Of UltraGridRow).Single(Function(r) CStr(r.Cells("BENUTZER").Value) = paar(0))
                            quelle.Activated = True
                            quelle.Selected = True
                            Finde(Of Control)(frm, "uteBENUTZER").Text = paar(1)
                            Finde(Of Control)(frm, "uteNAME").Text = "Ziel " & paar(1)
                            Klick(frm, "btnOK")
                        Next
                    End Using
                End Sub)
            ' Exactly two success messages, one per copy.
            Assert.Equal({"Kopieren fehlerfrei durchgeführt.", "Kopieren fehlerfrei durchgeführt."}, meldungen)
            ' KOPY must get KOPR's setting alone; KOPQ's setting from the first copy must not be
            ' copied along.
            Assert.Equal({"IDENT_KOPR"}, Sql("SELECT IDENT FROM GLEINSTELL WHERE BENUTZER = ?", "KOPY").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim()).ToArray())
        Finally
            For Each tabelle In {"ADUSER", "ADFAUSER", "GLEINSTELL"}
                Sql("DELETE FROM " & tabelle & " WHERE BENUTZER IN (?, ?, ?, ?)", "KOPQ", "KOPR", "KOPZ", "KOPY")
            Next
        End Try
    End Sub

    <Fact>
    Public Sub GLGEWERKE_legt_Gewerke_einer_Kostenstelle_an_und_loescht_sie()
        Anmelden()
        ' The trades of cost centre 4711 in company 1 are removed; the test expects 4711 not to
        ' exist as a cost centre.
        Sql("DELETE FROM FIGEW WHERE FIRMA = ? AND KST = ?", 1, 4711)
        Try
            ' Yes answers the question whether to record trades for an unknown cost centre and the
            ' delete confirmation.
            MitAntwort(DialogResult.Yes,
                Sub()
                    Using frm As New GL.GLGEWERKE
                        frm.Show()
                        Application.DoEvents()
                        ' Turning off KST_Null means a cost centre has to be given, so the save
                        ' without one must ask for it.
                        CType(Finde(Of Control)(frm, "uchkKST_Null"), Object).Checked = False
                        Klick(frm, "btnSpeichern")
                        Assert.Contains("Bitte gegen Sie eine Kostenstelle ein.", meldungen)
                        CType(Finde(Of Control)(frm, "uneKST"), Object).Value = 4711
                        Klick(frm, "btnSpeichern")
                        Assert.Contains("Die Kostenstelle ist nicht vorhanden. Gewerke trotzdem erfassen?", meldungen)
                        Dim grid = Finde(Of UltraGrid)(frm, "ugGewerke")
                        ' The number and the name are typed into the grid's first row.
                        Tippe(grid, 0, "NR", "12")
                        Tippe(grid, 0, "BEZ", "Maurerarbeiten")
                        ' F8, as the user saves: the button takes the focus, so the grid hands on its new line.
                        frm.GetType().GetMethod("ProcessDialogKey", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {Keys.F8})
                        Application.DoEvents()
                        ' The trade is read back while the screen is still open, before it is
                        ' deleted.
                        Assert.Equal("Maurerarbeiten", CStr(Sql("SELECT BEZ FROM FIGEW WHERE FIRMA = ? AND KST = ? AND NR = ?", 1, 4711, 12).Rows(0)(0)).Trim())
                        ' The delete cell of row 0 is clicked, and the confirmation is answered
                        ' Yes.
                        KlickeZelle(grid, 0, "XLOE")
                    End Using
                End Sub)
            Assert.Contains("Soll das Gewerk wirklich gelöscht werden?", meldungen)
            ' Nothing is left for 4711 once the trade is deleted.
            Assert.Equal(0, Sql("SELECT NR FROM FIGEW WHERE FIRMA = ? AND KST = ?", 1, 4711).Rows.Count)
        Finally
            Sql("DELETE FROM FIGEW WHERE FIRMA = ? AND KST = ?", 1, 4711)
        End Try
    End Sub

    <Fact>
    Public Sub GLGEWERKE_speichert_nach_dem_Loeschen_eines_Gewerks_ein_neues()
        Anmelden()
        Sql("DELETE FROM FIGEW WHERE FIRMA = ? AND KST = ?", 1, 4711)
        ' Trade 12 already exists, so the screen shows it once 4711 is entered.
        Sql("INSERT INTO FIGEW (FIRMA, KST, NR, BEZ) VALUES (?, ?, ?, ?)", 1, 4711, 12, "Maurerarbeiten")
        Try
            MitAntwort(DialogResult.Yes,
                Sub()
                    Using frm As New GL.GLGEWERKE
                        frm.Show()
                        Application.DoEvents()
                        CType(Finde(Of Control)(frm, "uchkKST_Null"), Object).Checked = False
                        CType(Finde(Of Control)(frm, "uneKST"), Object).Value = 4711
                        Klick(frm, "btnSpeichern")
                        ' The stored trade is deleted in the grid, a new one typed in its place and saved (F8).
                        Dim grid = Finde(Of UltraGrid)(frm, "ugGewerke")
                        ' The stored trade in row 0 is deleted in the grid, and the new trade is
                        ' typed into row 0.
                        KlickeZelle(grid, 0, "XLOE")
                        Tippe(grid, 0, "NR", "13")
                        Tippe(grid, 0, "BEZ", "Putzarbeiten")
                        frm.GetType().GetMethod("ProcessDialogKey", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {Keys.F8})
                        Application.DoEvents()
                    End Using
                End Sub)
            Dim gewerke = Sql("SELECT NR, BEZ FROM FIGEW WHERE FIRMA = ? AND KST = ?", 1, 4711)
            ' Exactly one trade must remain, the new one, "13 Putzarbeiten".
            Assert.Equal({"13 Putzarbeiten"}, gewerke.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim() & " " & CStr(r(1)).Trim()).ToArray())
        Finally
            Sql("DELETE FROM FIGEW WHERE FIRMA = ? AND KST = ?", 1, 4711)
        End Try
    End Sub

    <Fact>
    Public Sub GLEIGENEAUSWSTAMM_oeffnet_zum_Direktaufruf_den_Programmpfad()
        Anmelden()
        ' No MitAntwort here: opening the screen and choosing the program raise no message box.
        Using frm As New GL.GLEIGENEAUSWSTAMM
            frm.Show()
            Application.DoEvents()
            ' A new entry: only the program "Direktaufruf" takes a program path.
            Dim pfad = Finde(Of Control)(frm, "uteAPP_PFAD")
            ' For a new entry the program path starts disabled.
            Assert.False(pfad.Enabled)
            ' Choosing "DIREKT" must enable the path field.
            CType(Finde(Of Control)(frm, "ucboAPP"), Object).Value = "DIREKT"
            Application.DoEvents()
            Assert.True(pfad.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub GLMEZO_legt_die_Umrechnung_mit_ihrem_Kehrwert_an()
        Anmelden()
        ' Rules are removed with TSM on either side, covering the rule and its reverse.
        Sql("DELETE FROM GLMEZO WHERE FIRMA = ? AND (QUELL_ME = ? OR ZIEL_ME = ?)", 0, "TSM", "TSM")
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    ' As GLME's button opens it: its unit, and the units of its category as targets.
                    Dim einheiten As New DataTable
                    einheiten.Columns.Add("ME", GetType(String))
                    einheiten.Columns.Add("TEXT", GetType(String))
                    einheiten.Columns.Add("INAKTIV", GetType(Boolean))
                    einheiten.Rows.Add("TSM", "Testmeter", False)
                    einheiten.Rows.Add("TSC", "Testzentimeter", False)
                    Dim ziele As New DataView(einheiten)
                    Using frm As New GL.GLMEZO
                        ' The unit is set before Show, so the screen has it when it loads.
                        CObj(Finde(Of Control)(frm, "uteME")).Value = "TSM"
                        ' Both target combos are bound to one view, showing TEXT and returning ME.
                        For Each cbo As Object In {Finde(Of Control)(frm, "ucboZIEL_ME_Text"), Finde(Of Control)(frm, "ucbo_uZIEL_ME_Text")}
                            cbo.DataSource = ziele
                            cbo.DisplayMember = "TEXT"
                            cbo.ValueMember = "ME"
                        Next
                        frm.Show()
                        Application.DoEvents()
                        Klick(frm, "btnNeu")
                        CObj(Finde(Of Control)(frm, "ucboZIEL_ME_Text")).Value = "TSC"
                        Klick(frm, "btnSpeichern")
                        ' Saving with a factor of 0 must bring this message.
                        Assert.Contains("Faktor darf nicht 0 sein !", meldungen)
                        ' With factor 100 the test expects both rules to be written.
                        CObj(Finde(Of Control)(frm, "uneFAKTOR")).Value = 100
                        Klick(frm, "btnSpeichern")
                    End Using
                End Sub)
            Dim regeln = Sql("SELECT QUELL_ME, ZIEL_ME, FAKTOR FROM GLMEZO WHERE FIRMA = ? AND (QUELL_ME = ? OR ZIEL_ME = ?) ORDER BY FAKTOR DESC", 0, "TSM", "TSM")
            ' Sorted by factor, descending: TSM to TSC with 100, then TSC to TSM with 1/100. The
            ' format "0.######" uses the current culture, so under a culture with a decimal comma
            ' 0.01 prints as "0,01".
            Assert.Equal({"TSM TSC 100", "TSC TSM 0,01"}, regeln.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim() & " " & CStr(r(1)).Trim() & " " & CDec(r(2)).ToString("0.######")).ToArray())
        Finally
            Sql("DELETE FROM GLMEZO WHERE FIRMA = ? AND (QUELL_ME = ? OR ZIEL_ME = ?)", 0, "TSM", "TSM")
        End Try
    End Sub

    <Fact>
    Public Sub GLANSPRECHPARTNER_legt_zur_Adresse_einen_Ansprechpartner_an()
        Anmelden()
        Sql("DELETE FROM GLADAP WHERE IDENT = ?", 990011)
        Sql("DELETE FROM GLADRES WHERE IDENT = ?", 990011)
        Sql("INSERT INTO GLADRES (IDENT, NAME1, STATUS) VALUES (?, ?, ?)", 990011, "Kontakt Test GmbH", "A")
        ' The address already has contact 1; the new contact must get number 2.
        Sql("INSERT INTO GLADAP (IDENT, LFDNR, NAME) VALUES (?, ?, ?)", 990011, 1, "Erster")
        Try
            ' The contact dialog opens modally from the address list: its entries are made by a timer.
            Using dialog As New Timer With {.Interval = 300}
                AddHandler dialog.Tick,
                    Sub()
                        Dim ap = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "GLANSPRECHPARTNER")
                        ' The form is looked for by name, and the check waits until it is visible
                        ' before filling it.
                        If ap Is Nothing OrElse Not ap.Visible Then Return
                        ' The timer stops at the first dialog, so one contact is entered.
                        dialog.Stop()
                        Finde(Of Control)(ap, "uteNAME").Text = "Muster"
                        Finde(Of Control)(ap, "uteVORNAME").Text = "Erika"
                        Finde(Of Control)(ap, "uteTEL").Text = "0711 4711"
                        Klick(ap, "btnSpeichern")
                    End Sub
                dialog.Start()
                MitAntwort(DialogResult.OK,
                    Sub()
                        Using frm As New GL.GLADRESSEN
                            frm.Show()
                            Application.DoEvents()
                            Klick(frm, "btnSpeichern")
                            Dim grid = Finde(Of UltraGrid)(frm, "ugAnzeige")
                            Dim view = grid.Controls.OfType(Of DataGridView)().Single()
                            ' The row index is searched in the inner DataGridView, where IDENT
                            ' compares as the text "990011".
                            Dim zeile = Enumerable.Range(0, view.RowCount).Single(Function(i) CStr(view("IDENT", i).Value) = "990011")
                            KlickeZelle(grid, zeile, "XADAP")
                        End Using
                    End Sub)
            End Using
            ' The next number after the address's existing contact.
            Dim ap_ = Sql("SELECT LFDNR, NAME, VORNAME, TEL FROM GLADAP WHERE IDENT = ? AND NAME = ?", 990011, "Muster").Rows(0)
            ' LFDNR 2 follows the existing contact, and name, first name and phone are stored as
            ' typed.
            Assert.Equal({"2", "Muster", "Erika", "0711 4711"}, ap_.ItemArray.Select(Function(w) CStr(w).Trim()).ToArray())
        Finally
            Sql("DELETE FROM GLADAP WHERE IDENT = ?", 990011)
            Sql("DELETE FROM GLADRES WHERE IDENT = ?", 990011)
        End Try
    End Sub

    <Fact>
    Public Sub GLMenuVerwExport_schreibt_das_Menue_mit_seinen_Programmen_als_XML()
        Anmelden()
        ' The export file is unique to the run and is deleted in the Finally block.
        Dim datei = Path.Combine(Path.GetTempPath(), "gl_menue_" & Guid.NewGuid().ToString("N") & ".xml")
        Sql("DELETE FROM ADMEN WHERE VERFAHREN = ? AND NAME = ?", "KA", "GLTESTX")
        Sql("DELETE FROM ADPG WHERE PROGRAMM IN (?, ?)", "GLTESTP1", "GLTESTP2")
        Sql("INSERT INTO ADMEN (VERFAHREN, NAME, ART, TEXT, MEN_STUFE, UMEN_STUFE, LFD_NR) VALUES (?, ?, ?, ?, ?, ?, ?)", "KA", "GLTESTX", "M", "Stammdaten", 1, 2, 1)
        ' The menu's P row refers to GLTESTP1; GLTESTP2 exists as a program but is not in the
        ' menu.
        Sql("INSERT INTO ADMEN (VERFAHREN, NAME, ART, TEXT, MEN_STUFE, UMEN_STUFE, LFD_NR, PROGRAMM) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", "KA", "GLTESTX", "P", "Firmen", 2, 0, 2, "GLTESTP1")
        Sql("INSERT INTO ADPG (PROGRAMM, BEZ, AUFRUF_TYP) VALUES (?, ?, ?)", "GLTESTP1", "Firmenverwaltung", "DOTNET")
        Sql("INSERT INTO ADPG (PROGRAMM, BEZ, AUFRUF_TYP) VALUES (?, ?, ?)", "GLTESTP2", "nicht im Menü", "DOTNET")
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    ' As GLMENUVERW's menu entry opens it.
                    Using frm As New GL.GLMenuVerwExport With {.EincnnstrgDBIBS = GL.iBSVariable.GLDLLVar.cnnStrgDBIBS, .EinVERFAHREN = "KA"}
                        frm.Show()
                        Application.DoEvents()
                        ' Saving without a chosen menu must ask for one.
                        Klick(frm, "btnSpeichern")
                        Assert.Contains("Bitte ein Menü auswählen.", meldungen)
                        CObj(Finde(Of Control)(frm, "ucboMENNAME")).Value = "GLTESTX"
                        ' The file the save dialog of uteDatei gives.
                        Finde(Of Control)(frm, "uteDatei").Text = datei
                        Klick(frm, "btnSpeichern")
                    End Using
                End Sub)
            Assert.Contains("Menü wurde fehlerfrei exportiert.", meldungen)
            Dim export As New DataSet
            export.ReadXml(datei)
            ' Both menu rows come out in this order with their texts.
            Assert.Equal({"Stammdaten", "Firmen"}, export.Tables("ADMEN").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("TEXT")).Trim()).ToArray())
            ' Single requires exactly one program in the export: the one the menu uses, not
            ' GLTESTP2.
            Assert.Equal("GLTESTP1", CStr(export.Tables("ADPG").Rows.Cast(Of DataRow).Single()("PROGRAMM")).Trim())
        Finally
            Sql("DELETE FROM ADMEN WHERE VERFAHREN = ? AND NAME = ?", "KA", "GLTESTX")
            Sql("DELETE FROM ADPG WHERE PROGRAMM IN (?, ?)", "GLTESTP1", "GLTESTP2")
            File.Delete(datei)
        End Try
    End Sub

    <Fact>
    Public Sub DRA00001_listet_die_Druckdatei_und_loescht_sie_mit_ihren_Dateien()
        Anmelden()
        Dim druckDir = Path.Combine(Path.GetTempPath(), "gl_druck_" & Guid.NewGuid().ToString("N"))
        ' The print files lie in folder FA001 under the print folder.
        Dim ordner = Path.Combine(druckDir, "FA001")
        Directory.CreateDirectory(ordner)
        ' 2048 zero bytes; the test expects the list to show the size as 2, that is 2048 / 1024.
        File.WriteAllBytes(Path.Combine(ordner, "KA9902.L"), New Byte(2047) {})
        File.WriteAllText(Path.Combine(ordner, "KA9902.PDF"), "%PDF-1.4")
        GL.iBSVariable.GLDLLVar.PfadDruckDir = druckDir
        Sql("DELETE FROM DRKOPF WHERE FIRMA = ? AND VERFAHREN = ? AND SPNR = ?", 1, "KA", 9902)
        ' Print file 9902 of user IBS, type L, started now, with the description "Rechnung".
        Sql("INSERT INTO DRKOPF (FIRMA, VERFAHREN, SPNR, BEZNR, BENUTZER, F_TYP, BEGINN, BEZNR_LANG) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", 1, "KA", 9902, "KABRE111", "IBS", "L", Date.Now, "Rechnung")
        Try
            ' Yes answers the delete confirmation.
            MitAntwort(DialogResult.Yes,
                Sub()
                    ' As the menu entry DRA00001 opens it.
                    Using frm As New GL.DRA00001
                        frm.Show()
                        Application.DoEvents()
                        Dim grid = Finde(Of UltraGrid)(frm, "ugAnzeige")
                        Dim zeile = grid.Rows.Cast(Of UltraGridRow).Single(Function(r) CInt(r.Cells("SPNR").Value) = 9902)
                        ' The size shows "2", the PDF column "ja" since a PDF exists, and the
                        ' description "Rechnung".
                        Assert.Equal({"2", "ja", "Rechnung"}, {CStr(zeile.Cells("GROESSE").Value), CStr(zeile.Cells("PDF").Value), CStr(zeile.Cells("PGMBEZ").Value).Trim()})
                        Dim view = grid.Controls.OfType(Of DataGridView)().Single()
                        ' The row index is searched in the inner DataGridView, where SPNR compares
                        ' as text.
                        KlickeZelle(grid, Enumerable.Range(0, view.RowCount).Single(Function(i) CStr(view("SPNR", i).Value) = "9902"), "XLOE")
                    End Using
                End Sub)
            Assert.Contains("Soll die Druckdatei wirklich gelöscht werden?", meldungen)
            ' Both files of the print file must be deleted together with its DRKOPF row.
            Assert.Empty(Directory.GetFiles(ordner))
            Assert.Equal(0, Sql("SELECT SPNR FROM DRKOPF WHERE FIRMA = ? AND VERFAHREN = ? AND SPNR = ?", 1, "KA", 9902).Rows.Count)
        Finally
            Sql("DELETE FROM DRKOPF WHERE FIRMA = ? AND VERFAHREN = ? AND SPNR = ?", 1, "KA", 9902)
            Directory.Delete(druckDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub GLADRESSENLOESCHEN_loescht_die_Adresse_mit_Ansprechpartner_nur_wenn_sie_unbenutzt_ist()
        Anmelden()
        Sql("DELETE FROM GLADAP WHERE IDENT IN (?, ?)", 990041, 990042)
        Sql("DELETE FROM GLADRES WHERE IDENT IN (?, ?)", 990041, 990042)
        ' The project table lives in the KAIBS schema, hence the qualified name.
        Sql("DELETE FROM KAIBS.KABPRO WHERE FIRMA = ? AND NUMMER = ?", 1, "GLT1")
        Sql("INSERT INTO GLADRES (IDENT, NAME1, STATUS) VALUES (?, ?, ?)", 990041, "Loeschbar GmbH", "A")
        Sql("INSERT INTO GLADRES (IDENT, NAME1, STATUS) VALUES (?, ?, ?)", 990042, "Bauherr GmbH", "A")
        Sql("INSERT INTO GLADAP (IDENT, LFDNR, NAME) VALUES (?, ?, ?)", 990041, 1, "Muster")
        ' The project names address 990042 as its first builder-owner, so that address is in use
        ' and must not be deletable.
        Sql("INSERT INTO KAIBS.KABPRO (FIRMA, NUMMER, BAUHERR1) VALUES (?, ?, ?)", 1, "GLT1", 990042)
        Dim loeschbar As New List(Of Boolean)
        Try
            ' The delete dialog opens modally from the address list: a timer answers it as the user would.
            Using dialog As New Timer With {.Interval = 300}
                AddHandler dialog.Tick,
                    Sub()
                        Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "GLADRESSENLOESCHEN" AndAlso f.Visible)
                        If dlg Is Nothing Then Return
                        Dim loeschen = Finde(Of Button)(dlg, "btnLoeschen")
                        ' Records whether delete is offered for each address, then deletes or
                        ' leaves as a user would.
                        loeschbar.Add(loeschen.Enabled)
                        Klick(dlg, If(loeschen.Enabled, "btnLoeschen", "btnEnde"))
                    End Sub
                dialog.Start()
                MitAntwort(DialogResult.OK,
                    Sub()
                        Using frm As New GL.GLADRESSEN
                            frm.Show()
                            Application.DoEvents()
                            Klick(frm, "btnSpeichern")
                            Dim grid = Finde(Of UltraGrid)(frm, "ugAnzeige")
                            Dim loeschenKnopf = Finde(Of ToolStrip)(frm, "toolstripPGM").Items("tsbLoeschen")
                            ' 990042 is tried first, then 990041, so the expected record is False,
                            ' then True.
                            For Each ident In {990042L, 990041L}
                                grid.ActiveRow = grid.Rows.Cast(Of UltraGridRow).Single(Function(r) CLng(r.Cells("IDENT").Value) = ident)
                                loeschenKnopf.PerformClick()
                                Application.DoEvents()
                            Next
                        End Using
                    End Sub)
            End Using
            Assert.Equal({False, True}, loeschbar.ToArray())
            Assert.Contains("Die Adresse wurde gelöscht.", meldungen)
            ' Only the used address remains.
            Assert.Equal({990042L}, Sql("SELECT IDENT FROM GLADRES WHERE IDENT IN (?, ?)", 990041, 990042).Rows.Cast(Of DataRow).Select(Function(r) CLng(r(0))).ToArray())
            ' The deleted address's contact is gone with it.
            Assert.Equal(0, Sql("SELECT IDENT FROM GLADAP WHERE IDENT = ?", 990041).Rows.Count)
        Finally
            Sql("DELETE FROM GLADAP WHERE IDENT IN (?, ?)", 990041, 990042)
            Sql("DELETE FROM GLADRES WHERE IDENT IN (?, ?)", 990041, 990042)
            Sql("DELETE FROM KAIBS.KABPRO WHERE FIRMA = ? AND NUMMER = ?", 1, "GLT1")
        End Try
    End Sub

    <Fact>
    Public Sub GLADRESSENKONTEN_zeigt_nur_die_Konten_der_erlaubten_Firmen()
        Anmelden()
        Sql("DELETE FROM FIPERS WHERE IDENT_ADRESSE = ?", 990061)
        Sql("DELETE FROM GLADRES WHERE IDENT = ?", 990061)
        ' The FI company rights of user IBS are removed, then granted for company 1 alone.
        Sql("DELETE FROM ADFAUSER WHERE VERFAHREN = ? AND BENUTZER = ?", "FI", "IBS")
        Sql("INSERT INTO GLADRES (IDENT, NAME1, STATUS) VALUES (?, ?, ?)", 990061, "Kontenbau GmbH", "A")
        Sql("INSERT INTO FIPERS (FIRMA, KTOA, KTO, IDENT_ADRESSE, MC) VALUES (?, ?, ?, ?, ?)", 1, "D", 990061, 990061, "KONTENBAU")
        ' The address has accounts in companies 1 and 2; the rights allow company 1.
        Sql("INSERT INTO FIPERS (FIRMA, KTOA, KTO, IDENT_ADRESSE, MC) VALUES (?, ?, ?, ?, ?)", 2, "K", 990062, 990061, "KONTENBAU")
        Sql("INSERT INTO ADFAUSER (VERFAHREN, BENUTZER, FIRMA, USERLEVEL) VALUES (?, ?, ?, ?)", "FI", "IBS", 1, 9)
        Dim firmen As New List(Of Integer)
        Try
            ' "Fibu-Konten" of the address list's context menu opens the accounts modally: a timer reads and closes them.
            Using dialog As New Timer With {.Interval = 300}
                AddHandler dialog.Tick,
                    Sub()
                        Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "GLADRESSENKONTEN" AndAlso f.Visible)
                        If dlg Is Nothing Then Return
                        ' Hidden rows are skipped, so firmen holds the companies the grid actually
                        ' shows.
                        firmen.AddRange(Finde(Of UltraGrid)(dlg, "ugKonten").Rows.Cast(Of UltraGridRow).Where(Function(r) Not r.Hidden).Select(Function(r) CInt(r.Cells("FIRMA").Value)))
                        Klick(dlg, "btnEnde")
                    End Sub
                dialog.Start()
                MitAntwort(DialogResult.OK,
                    Sub()
                        Using frm As New GL.GLADRESSEN
                            frm.Show()
                            Application.DoEvents()
                            Klick(frm, "btnSpeichern")
                            Dim grid = Finde(Of UltraGrid)(frm, "ugAnzeige")
                            grid.ActiveRow = grid.Rows.Cast(Of UltraGridRow).Single(Function(r) CLng(r.Cells("IDENT").Value) = 990061)
                            grid.ContextMenuStrip.Items("tsmiSFKT_FibuKonten").PerformClick()
                            Application.DoEvents()
                        End Using
                    End Sub)
            End Using
            ' Only company 1 may be shown.
            Assert.Equal({1}, firmen.ToArray())
        Finally
            Sql("DELETE FROM FIPERS WHERE IDENT_ADRESSE = ?", 990061)
            Sql("DELETE FROM GLADRES WHERE IDENT = ?", 990061)
            Sql("DELETE FROM ADFAUSER WHERE VERFAHREN = ? AND BENUTZER = ?", "FI", "IBS")
        End Try
    End Sub

    <Fact>
    Public Sub GLBLZEINLESEN_ersetzt_die_Bankleitzahlen_durch_die_der_Datei()
        Anmelden()
        Dim datei = Path.Combine(Path.GetTempPath(), "gl_blz_" & Guid.NewGuid().ToString("N") & ".xlsx")
        Dim mappe As New Infragistics.Documents.Excel.Workbook()
        Dim blatt = mappe.Worksheets.Add("Tabelle1")
        ' A header row and two bank rows; the last column marks the first row "U" and the second
        ' "D".
        Dim zeilen = {New String() {"BLZ", "EIGEN", "BEZ", "PLZ", "ORT", "KURZ", "PAN", "BIC", "PRUEF", "LFDNR", "AEND"},
                      New String() {"10010010", "1", "Postbank Berlin", "10916", "Berlin", "Postbank", "24101", "PBNKDEFFXXX", "24", "000001", "U"},
                      New String() {"99999992", "1", "Geloeschte Bank", "10000", "Berlin", "Alt", "", "", "00", "000002", "D"}}
        For z = 0 To zeilen.Length - 1
            For s = 0 To zeilen(z).Length - 1
                ' The values are written as text into the first sheet, row by row and column by
                ' column.
                blatt.Rows(z).Cells(s).Value = zeilen(z)(s)
            Next
        Next
        mappe.Save(datei)
        Sql("DELETE FROM GLBANKDB WHERE BLZ IN (?, ?, ?)", "99999991", "10010010", "99999992")
        ' An old bank that is not in the file; the test expects it to be gone after the import.
        Sql("INSERT INTO GLBANKDB (BLZ, VKBEZ, LFDNR) VALUES (?, ?, ?)", "99999991", "Alte Bank", "000009")
        Try
            ' The file dialog of uteBLZ is answered with the file, as the user picks it.
            Using auswahl As New Timer With {.Interval = 300}
                AddHandler auswahl.Tick,
                    Sub()
                        ' The file dialog is recognised by its form type, since it has no name to
                        ' search for.
                        Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm")
                        If dlg Is Nothing Then Return
                        auswahl.Stop()
                        Dim alle = dlg.Controls.Cast(Of Control)()
                        ' The first combo box of exactly type ComboBox that is not a drop-down
                        ' list is where the file name goes.
                        alle.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = datei
                        ' The dialog's button text is "Open", so the test depends on an English
                        ' dialog.
                        alle.OfType(Of Button)().Single(Function(b) b.Text = "Open").PerformClick()
                    End Sub
                auswahl.Start()
                MitAntwort(DialogResult.OK,
                    Sub()
                        ' As GLADRESSEN's menu entry opens it.
                        Using frm As New GL.GLBLZEINLESEN
                            frm.Show()
                            Application.DoEvents()
                            ' The file button beside uteBLZ.
                            Finde(Of Control)(frm, "uteBLZ").Controls.OfType(Of Button)().Single().PerformClick()
                            Application.DoEvents()
                            ' In the database: the sample list's two banks and the test's old one.
                            Assert.Equal({3, 1}, {CInt(CObj(Finde(Of Control)(frm, "uneBLZinIBS")).Value), CInt(CObj(Finde(Of Control)(frm, "uneBLZinExcel")).Value)})
                            Klick(frm, "btnOK")
                        End Using
                    End Sub)
            End Using
            Assert.Contains("Bankleitzahlen vollständig abgestellt.", meldungen)
            ' Single requires exactly one bank in the whole table, so every bank not in the file
            ' must be gone.
            Dim bank = Sql("SELECT BLZ, VKBEZ, BIC FROM GLBANKDB").Rows.Cast(Of DataRow).Single()
            Assert.Equal({"10010010", "Postbank Berlin", "PBNKDEFFXXX"}, bank.ItemArray.Select(Function(w) CStr(w).Trim()).ToArray())
        Finally
            Sql("DELETE FROM GLBANKDB WHERE BLZ IN (?, ?, ?)", "99999991", "10010010", "99999992")
            File.Delete(datei)
        End Try
    End Sub

    <Fact>
    Public Sub GLTRANSLATE_liest_Uebersetzungen_aus_XML_ein_und_ueberspringt_vorhandene()
        Anmelden()
        Dim datei = Path.Combine(Path.GetTempPath(), "gl_translate_" & Guid.NewGuid().ToString("N") & ".xml")
        Dim ein As New DataSet()
        Dim tabelle = ein.Tables.Add("GLTRANSLATE")
        For Each spalte In {"ART", "PROGRAMM", "ID", "SPRACHE", "EBENE", "WERT"}
            tabelle.Columns.Add(spalte, GetType(String))
        Next
        tabelle.Rows.Add("TEXT", "GLTESTTR", "btnende", "E", "I", "Close")
        tabelle.Rows.Add("TEXT", "GLTESTTR", "btnneu", "E", "I", "New")
        ' The XML is written with code page 1252.
        Using schreiber As New StreamWriter(datei, False, Text.Encoding.GetEncoding(1252))
            ein.WriteXml(schreiber)
        End Using
        Sql("DELETE FROM GLTRANSLATE WHERE PROGRAMM = ?", "GLTESTTR")
        ' btnneu already has the value "Create"; the import must skip it and keep "Create".
        Sql("INSERT INTO GLTRANSLATE (ART, PROGRAMM, ID, SPRACHE, EBENE, WERT) VALUES (?, ?, ?, ?, ?, ?)", "TEXT", "GLTESTTR", "btnneu", "E", "I", "Create")
        Try
            ' The file dialog is answered with the file, the preview of the rows read is confirmed.
            Using dialoge As New Timer With {.Interval = 300}
                AddHandler dialoge.Tick,
                    Sub()
                        ' The timer keeps running: each tick answers the file dialog if one is
                        ' open, then confirms the preview if it is visible.
                        Dim datei_ = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm")
                        If datei_ IsNot Nothing Then
                            Dim alle = datei_.Controls.Cast(Of Control)()
                            alle.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = datei
                            alle.OfType(Of Button)().Single(Function(b) b.Text = "Open").PerformClick()
                        End If
                        Dim vorschau = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "GLTRANSLATE_EXTEIN" AndAlso f.Visible)
                        If vorschau IsNot Nothing Then Finde(Of Button)(vorschau, "btnSpeichern").PerformClick()
                    End Sub
                dialoge.Start()
                MitAntwort(DialogResult.OK,
                    Sub()
                        ' As the administration menu opens it; Funktionen > Einlesen > XML.
                        Using frm As New GL.GLTRANSLATE
                            frm.Show()
                            Application.DoEvents()
                            Dim menue = Finde(Of MenuStrip)(frm, "mnuPGM")
                            Dim funktionen = CType(menue.Items("tsmiFunktionen"), ToolStripMenuItem)
                            ' Funktionen, then Einlesen, then the XML entry, reached through the
                            ' menu's items by name.
                            CType(funktionen.DropDownItems("tsmiFktEinlesen"), ToolStripMenuItem).DropDownItems("tsmiFktEinlesenStdXML").PerformClick()
                            Application.DoEvents()
                        End Using
                    End Sub)
            End Using
            ' One of the file's two rows is read in, because the other already exists.
            Assert.Contains("1 Sätze von 2 eingelesen !", meldungen)
            Dim werte = Sql("SELECT ID, WERT FROM GLTRANSLATE WHERE PROGRAMM = ? ORDER BY ID", "GLTESTTR")
            ' btnende is added with "Close", and btnneu keeps "Create".
            Assert.Equal({"btnende Close", "btnneu Create"}, werte.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim() & " " & CStr(r(1)).Trim()).ToArray())
        Finally
            Sql("DELETE FROM GLTRANSLATE WHERE PROGRAMM = ?", "GLTESTTR")
            File.Delete(datei)
        End Try
    End Sub

    <Fact>
    Public Sub GLTRANSLATE_aendert_eine_vorhandene_Uebersetzung()
        Anmelden()
        Sql("DELETE FROM GLTRANSLATE WHERE PROGRAMM = ?", "GLTESTTR")
        Sql("INSERT INTO GLTRANSLATE (ART, PROGRAMM, ID, SPRACHE, EBENE, WERT) VALUES (?, ?, ?, ?, ?, ?)", "TEXT", "GLTESTTR", "btnneu", "E", "I", "Create")
        Try
            MitAntwort(DialogResult.Yes,
                Sub()
                    Using frm As New GL.GLTRANSLATE
                        frm.Show()
                        Application.DoEvents()
                        ' The entry is chosen in the list, its value typed over and saved (F8).
                        Dim liste = Finde(Of UltraGrid)(frm, "udgAnzeige")
                        ' The list starts on its first row as the active one; the entry is chosen anew.
                        liste.ActiveRow = Nothing
                        ' The entry is found by its trimmed PROGRAMM and made the active row.
                        liste.ActiveRow = liste.Rows.Cast(Of UltraGridRow)().Single(Function(r) CStr(r.Cells("PROGRAMM").Value).Trim() = "GLTESTTR")
                        Application.DoEvents()
                        Finde(Of Control)(frm, "uteWert").Text = "New"
                        Application.DoEvents()
                        Klick(frm, "btnSpeichern")
                        Application.DoEvents()
                    End Using
                End Sub)
            Dim werte = Sql("SELECT WERT FROM GLTRANSLATE WHERE PROGRAMM = ?", "GLTESTTR")
            ' Exactly one row remains, with the new value.
            Assert.Equal({"New"}, werte.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim()).ToArray())
        Finally
            Sql("DELETE FROM GLTRANSLATE WHERE PROGRAMM = ?", "GLTESTTR")
        End Try
    End Sub

    <Fact>
    Public Sub FIZAHLUNGSBED_legt_eine_Zahlungsbedingung_an_und_verlangt_den_Tag_des_Monats()
        Anmelden()
        Sql("DELETE FROM GLZB WHERE FIRMA = ? AND GRP = ? AND ZB = ?", 1, "GLOBAL", 98)
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.FIZAHLUNGSBED
                        frm.Show()
                        Application.DoEvents()
                        Klick(frm, "btnNeu")
                        CObj(Finde(Of Control)(frm, "uneZB")).Value = 98
                        Finde(Of Control)(frm, "uteBEZ").Text = "zum 15. des Folgemonats"
                        CObj(Finde(Of Control)(frm, "uneTAGE1")).Value = 30
                        CObj(Finde(Of Control)(frm, "unePROZ1")).Value = 0
                        ' Due type 4 needs a day of the month, so the first save must ask for it.
                        CObj(Finde(Of Control)(frm, "ucboFAELLIG1")).Value = 4
                        Klick(frm, "btnSpeichern")
                        Assert.Contains("Bitte 'Tag des Monats 1' eingeben", meldungen)
                        CObj(Finde(Of Control)(frm, "uneTAG_MONAT1")).Value = 15
                        Klick(frm, "btnSpeichern")
                    End Using
                End Sub)
            Dim zb = Sql("SELECT BEZ, TAGE1, FAELLIG1, TAG_MONAT1 FROM GLZB WHERE FIRMA = ? AND GRP = ? AND ZB = ?", 1, "GLOBAL", 98).Rows(0)
            ' Description, days, due type and day of month are stored as entered.
            Assert.Equal({"zum 15. des Folgemonats", "30", "4", "15"}, zb.ItemArray.Select(Function(w) CStr(w).Trim()).ToArray())
        Finally
            Sql("DELETE FROM GLZB WHERE FIRMA = ? AND GRP = ? AND ZB = ?", 1, "GLOBAL", 98)
        End Try
    End Sub

    <Fact>
    Public Sub FIZAHLUNGSBED_speichert_nach_einer_vorhandenen_Nummer_die_korrigierte()
        Anmelden()
        Sql("DELETE FROM GLZB WHERE FIRMA = ? AND GRP = ? AND ZB IN (?, ?)", 1, "GLOBAL", 96, 97)
        ' Term 97 already exists, so saving a new term 97 has to fail.
        Sql("INSERT INTO GLZB (FIRMA, GRP, ZB, BEZ, TAGE1, PROZ1) VALUES (?, ?, ?, ?, ?, ?)", 1, "GLOBAL", 97, "vorhanden", 14, 2)
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.FIZAHLUNGSBED
                        frm.Show()
                        Application.DoEvents()
                        Klick(frm, "btnNeu")
                        CObj(Finde(Of Control)(frm, "uneZB")).Value = 97
                        Finde(Of Control)(frm, "uteBEZ").Text = "30 Tage netto"
                        CObj(Finde(Of Control)(frm, "uneTAGE1")).Value = 30
                        CObj(Finde(Of Control)(frm, "unePROZ1")).Value = 0
                        Klick(frm, "btnSpeichern")
                        ' The failed save shows a message that starts with "Fehler beim
                        ' Speichern".
                        Assert.Contains(meldungen, Function(m) m.StartsWith("Fehler beim Speichern"))
                        CObj(Finde(Of Control)(frm, "uneZB")).Value = 96
                        Klick(frm, "btnSpeichern")
                    End Using
                End Sub)
            ' After the number is corrected to 96, the entered description is saved under it.
            Assert.Equal("30 Tage netto", CStr(Sql("SELECT BEZ FROM GLZB WHERE FIRMA = ? AND GRP = ? AND ZB = ?", 1, "GLOBAL", 96).Rows(0)(0)).Trim())
        Finally
            Sql("DELETE FROM GLZB WHERE FIRMA = ? AND GRP = ? AND ZB IN (?, ?)", 1, "GLOBAL", 96, 97)
        End Try
    End Sub

    <Fact>
    Public Sub PAR_GLBESCHART_speichert_nach_einer_vorhandenen_Art_die_korrigierte()
        Anmelden()
        Sql("DELETE FROM GLBESCHART WHERE ART IN (?, ?)", "T104A", "T104B")
        Sql("INSERT INTO GLBESCHART (ART, BEZ) VALUES (?, ?)", "T104A", "vorhanden")
        ' Company 2 is added, so the assignment grid lists two companies.
        Sql("INSERT INTO FIFIRMA (FIRMA) VALUES (?)", 2)
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    Using frm As New GL.PAR_GLBESCHART
                        frm.Show()
                        Application.DoEvents()
                        Klick(frm, "btnNeu")
                        Finde(Of Control)(frm, "uteART").Text = "T104A"
                        Finde(Of Control)(frm, "uteBEZ").Text = "Freistellung Bau"
                        ' Both companies ticked: the type is assigned to each of them.
                        For Each r As UltraGridRow In Finde(Of UltraGrid)(frm, "ugFIRMA").Rows
                            ' Every listed company row is ticked.
                            r.Cells("XZUORD").Value = True
                        Next
                        Klick(frm, "btnSpeichern")
                        ' Type T104A exists, so the first save has to fail.
                        Assert.Contains(meldungen, Function(m) m.StartsWith("Fehler beim Speichern"))
                        Finde(Of Control)(frm, "uteART").Text = "T104B"
                        Klick(frm, "btnSpeichern")
                    End Using
                End Sub)
            Assert.Equal("Freistellung Bau", CStr(Sql("SELECT BEZ FROM GLBESCHART WHERE ART = ?", "T104B").Rows(0)(0)).Trim())
            ' The corrected type T104B is assigned to both companies, in order 1, 2.
            Assert.Equal({"1", "2"}, Sql("SELECT FIRMA FROM GLBESCHARTFA WHERE ART = ? ORDER BY FIRMA", "T104B").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
        Finally
            Sql("DELETE FROM GLBESCHARTFA WHERE ART IN (?, ?)", "T104A", "T104B")
            Sql("DELETE FROM GLBESCHART WHERE ART IN (?, ?)", "T104A", "T104B")
            Sql("DELETE FROM FIFIRMA WHERE FIRMA = ?", 2)
        End Try
    End Sub

    <Fact>
    Public Sub FISTEUERSCHLUESSEL_legt_einen_Steuerschluessel_an_und_verlangt_das_Steuerkonto()
        Anmelden()
        Sql("DELETE FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?", 1, "GLOBAL", 94)
        Try
            ' Yes answers the confirmation question the save asks.
            MitAntwort(DialogResult.Yes,
                Sub()
                    Using frm As New GL.FISTEUERSCHLUESSEL
                        frm.Show()
                        Application.DoEvents()
                        Klick(frm, "btnNeu")
                        CObj(Finde(Of Control)(frm, "uneSL_UST")).Value = 94
                        Finde(Of Control)(frm, "uteBEZ").Text = "Umsatzsteuer 19 % Bau"
                        ' The booking type is set, but the tax account is left empty for the first
                        ' save.
                        CObj(Finde(Of Control)(frm, "uneBELA_STEUER")).Value = 5
                        Klick(frm, "btnSpeichern")
                        Assert.Contains("Bitte ein Steuerkonto eingeben", meldungen)
                        CObj(Finde(Of Control)(frm, "uneKTO_STEUER")).Value = 1776
                        Klick(frm, "btnSpeichern")
                    End Using
                End Sub)
            ' The save asks whether the tax key is to be changed, answered Yes.
            Assert.Contains("Soll der Steuerschlüssel wirklich geändert werden?", meldungen)
            Dim sl = Sql("SELECT BEZ, KTO_STEUER, BELA_STEUER FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?", 1, "GLOBAL", 94).Rows(0)
            ' Description, tax account and booking type are stored as entered.
            Assert.Equal({"Umsatzsteuer 19 % Bau", "1776", "5"}, sl.ItemArray.Select(Function(w) CStr(w).Trim()).ToArray())
        Finally
            Sql("DELETE FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?", 1, "GLOBAL", 94)
        End Try
    End Sub


    <Fact>
    Public Sub GLSUBVERW_legt_eine_Freistellung_an_und_verlangt_das_Ende_der_Gueltigkeit()
        Anmelden()
        Sql("DELETE FROM GLFREISTELLUNG WHERE IDENT = ?", 990051)
        Sql("DELETE FROM GLADRES WHERE IDENT = ?", 990051)
        ' The subcontractor's address 990051 is recreated with no exemption.
        Sql("INSERT INTO GLADRES (IDENT, NAME1, STATUS) VALUES (?, ?, ?)", 990051, "Subunternehmer GmbH", "A")
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    ' Opened as GLADRESSEN's button opens it: on the address, at the exemption tab.
                    Using frm As New GL.GLSUBVERW With {.EinIDENT = 990051, .EinReiter = "FS"}
                        frm.Show()
                        Application.DoEvents()
                        Klick(frm, "btnNeu")
                        CType(Finde(Of Control)(frm, "uosFS_ART"), Object).Value = "J"
                        ' Start date and tax number are entered, but no end date, so the first
                        ' save must ask for it.
                        CType(Finde(Of Control)(frm, "udteFS_GUELTIG_VON"), Object).Value = New Date(2026, 1, 1)
                        Finde(Of Control)(frm, "uteFS_STEUER_NR").Text = "12/345/67890"
                        Klick(frm, "btnSpeichern")
                        Assert.Contains("Bitte geben Sie 'gültig bis' an.", meldungen)
                        CType(Finde(Of Control)(frm, "udteFS_GUELTIG_BIS"), Object).Value = New Date(2026, 12, 31)
                        Klick(frm, "btnSpeichern")
                    End Using
                End Sub)
            Dim fs = Sql("SELECT LFDNR, ART, GUELTIG_BIS, STEUER_NR, IDENT_ARCHIV FROM GLFREISTELLUNG WHERE IDENT = ?", 990051)
            ' Exactly one exemption with number 1, type J, the end date, the tax number, and an
            ' archive identifier starting with "IBS-FSB".
            Assert.Equal(1, fs.Rows.Count)
            Assert.Equal(1, CInt(fs.Rows(0)("LFDNR")))
            Assert.Equal("J", CStr(fs.Rows(0)("ART")))
            Assert.Equal(New Date(2026, 12, 31), CDate(fs.Rows(0)("GUELTIG_BIS")))
            Assert.Equal("12/345/67890", CStr(fs.Rows(0)("STEUER_NR")))
            Assert.StartsWith("IBS-FSB", CStr(fs.Rows(0)("IDENT_ARCHIV")))
        Finally
            Sql("DELETE FROM GLFREISTELLUNG WHERE IDENT = ?", 990051)
            Sql("DELETE FROM GLADRES WHERE IDENT = ?", 990051)
        End Try
    End Sub


    <Fact>
    Public Sub GLDOKUMENTVORLAGE_legt_eine_Vorlage_in_der_Neuzeile_an()
        Anmelden()
        ' The texts of FISEPA are removed, so the new one must get number 1.
        Sql("DELETE FROM GLRTFTEXT WHERE PROGRAMM = ?", "FISEPA")
        Try
            MitAntwort(DialogResult.OK,
                Sub()
                    ' Found by name as the menu finds GL screens; the program whose letters it keeps is set as its caller sets it.
                    Using frm = CType(Activator.CreateInstance(GL.GLModule.ProgrammAusGLModule("GLDOKUMENTVORLAGE")), Form)
                        ' The program is set late-bound before Show.
                        CType(frm, Object).EinProgramm = "FISEPA"
                        frm.Show()
                        Application.DoEvents()
                        Finde(Of ToolStrip)(frm, "toolstripPGM").Items("tsbNeu").PerformClick()
                        Application.DoEvents()
                        Dim view = Finde(Of UltraGrid)(frm, "ugTexte").Controls.OfType(Of DataGridView)().Single()
                        ' The test expects Neu to have left the name cell of the add row in edit
                        ' mode, so EditingControl is there to type into.
                        view.EditingControl.Text = "Anschreiben SEPA"
                        view.EndEdit()
                        Application.DoEvents()
                        ' The text is set late-bound as RTF content of the editor.
                        CType(Finde(Of Control)(frm, "LLRTFCTexte"), Object).Content = "{\rtf1 Sehr geehrte Damen und Herren}"
                        Klick(frm, "btnTextSpeichern")
                    End Using
                End Sub)
            Dim vorlage = Sql("SELECT LFDNR, BEZ, RTFTEXT FROM GLRTFTEXT WHERE PROGRAMM = ?", "FISEPA")
            Assert.Equal(1, vorlage.Rows.Count)
            ' The first text of the program is numbered 1.
            Assert.Equal(1, CInt(vorlage.Rows(0)("LFDNR")))
            Assert.Equal("Anschreiben SEPA", CStr(vorlage.Rows(0)("BEZ")).Trim())
            Assert.Contains("Sehr geehrte Damen und Herren", CStr(vorlage.Rows(0)("RTFTEXT")))
        Finally
            Sql("DELETE FROM GLRTFTEXT WHERE PROGRAMM = ?", "FISEPA")
        End Try
    End Sub

    <Fact>
    Public Sub GLMenuVerwKopieren_liest_ein_Menue_aus_XML_ein_und_ergaenzt_nur_fehlende_Programme()
        Anmelden()
        Dim datei = Path.Combine(Path.GetTempPath(), "gl_menue_" & Guid.NewGuid().ToString("N") & ".xml")
        Dim ein As New DataSet()
        Dim menue = ein.Tables.Add("ADMEN")
        ' Untyped columns, so every value is written as text.
        For Each spalte In {"VERFAHREN", "NAME", "ART", "TEXT", "PROGRAMM", "MEN_STUFE", "UMEN_STUFE", "LFD_NR"}
            menue.Columns.Add(spalte)
        Next
        ' The file's menu is named ANDERS, while the test imports it under the name GLTESTI.
        menue.Rows.Add("KA", "ANDERS", "M", "Stammdaten", Nothing, 1, 2, 1)
        menue.Rows.Add("KA", "ANDERS", "P", Nothing, "GLTESTP1", 2, Nothing, 1)
        Dim programme = ein.Tables.Add("ADPG")
        For Each spalte In {"PROGRAMM", "U_VERSION", "BEZ", "AUFRUF_PROGRAMM", "AUFRUF_TYP", "ASSEMBLY"}
            programme.Columns.Add(spalte)
        Next
        ' Both programs are in the file; GLTESTP2 already exists in the database.
        programme.Rows.Add("GLTESTP1", "1", "Neues Programm", "GLTESTP1", "FORM", "GL")
        programme.Rows.Add("GLTESTP2", "1", "Aus der Datei", "GLTESTP2", "FORM", "GL")
        ein.WriteXml(datei)
        Sql("DELETE FROM ADMEN WHERE VERFAHREN = ? AND NAME = ?", "KA", "GLTESTI")
        Sql("DELETE FROM ADPG WHERE PROGRAMM IN (?, ?)", "GLTESTP1", "GLTESTP2")
        ' GLTESTP2 already exists with the description "Vorhanden", which the import must keep.
        Sql("INSERT INTO ADPG (PROGRAMM, BEZ) VALUES (?, ?)", "GLTESTP2", "Vorhanden")
        Try
            ' The timer moves through steps: 0 fills in the import and opens the file dialog, 1
            ' waits until the file field has text and then saves, 2 does nothing more.
            Dim schritt = 0
            Using dialoge As New Timer With {.Interval = 300}
                AddHandler dialoge.Tick,
                    Sub()
                        Dim auswahl = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm")
                        If auswahl IsNot Nothing Then
                            Dim alle = auswahl.Controls.Cast(Of Control)()
                            alle.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = datei
                            alle.OfType(Of Button)().Single(Function(b) b.Text = "Open").PerformClick()
                            ' The tick after answering the file dialog ends here, so no other step
                            ' runs while it closes.
                            Return
                        End If
                        Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "GLMenuVerwKopieren" AndAlso f.Visible)
                        If dlg Is Nothing Then Return
                        Dim dateiFeld = Finde(Of Control)(dlg, "uteDatei")
                        If schritt = 0 Then
                            ' Import from a file, missing programs added; the file is chosen by the field's button.
                            schritt = 1
                            CType(Finde(Of Control)(dlg, "uosWoher"), Object).Value = "DATEI"
                            Finde(Of Control)(dlg, "uteNAME").Text = "GLTESTI"
                            ' BeginInvoke lets the tick return before the file dialog opens,
                            ' because a modal dialog would otherwise keep the tick from returning.
                            dlg.BeginInvoke(Sub() dateiFeld.Controls.OfType(Of Button)().Single().PerformClick())
                        ElseIf schritt = 1 AndAlso dateiFeld.Text <> "" Then
                            schritt = 2
                            ' The save is queued the same way, because it raises message boxes
                            ' that the running timers answer.
                            dlg.BeginInvoke(Sub() Klick(dlg, "btnSpeichern"))
                        End If
                    End Sub
                dialoge.Start()
                MitAntwort(DialogResult.OK,
                    Sub()
                        ' GLMENUVERW's "Neu" opens the dialog and loads the menu it makes.
                        Using frm As New GL.GLMENUVERW
                            frm.Show()
                            Application.DoEvents()
                            Finde(Of ToolStrip)(frm, "toolstripPGM").Items("tsbNeu").PerformClick()
                            Application.DoEvents()
                            ' After the dialog closes, the menu screen must show the new menu.
                            Assert.Equal("GLTESTI", CStr(Finde(Of UltraCombo)(frm, "ucboNAME").Value))
                        End Using
                    End Sub)
            End Using
            Assert.Contains("Menü wurde fehlerfrei angelegt", meldungen)
            Dim zeilen = Sql("SELECT ART, PROGRAMM, U_VERSION FROM ADMEN WHERE VERFAHREN = ? AND NAME = ? ORDER BY MEN_STUFE", "KA", "GLTESTI")
            ' Ordered by menu level: the M row has no program, so "M " trims to "M"; the P row
            ' gives "P GLTESTP1".
            Assert.Equal({"M", "P GLTESTP1"}, zeilen.Rows.Cast(Of DataRow).Select(Function(r) (CStr(r(0)) & " " & If(IsDBNull(r(1)), "", CStr(r(1)).Trim())).Trim()).ToArray())
            Assert.Equal("!", CStr(zeilen.Rows(0)(2)))
            Dim pg = Sql("SELECT PROGRAMM, BEZ FROM ADPG WHERE PROGRAMM IN (?, ?) ORDER BY PROGRAMM", "GLTESTP1", "GLTESTP2")
            ' GLTESTP1 is added with the file's description, while GLTESTP2 keeps "Vorhanden" and
            ' is not overwritten.
            Assert.Equal({"GLTESTP1 Neues Programm", "GLTESTP2 Vorhanden"}, pg.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim() & " " & CStr(r(1))).ToArray())
        Finally
            Sql("DELETE FROM ADMEN WHERE VERFAHREN = ? AND NAME = ?", "KA", "GLTESTI")
            Sql("DELETE FROM ADPG WHERE PROGRAMM IN (?, ?)", "GLTESTP1", "GLTESTP2")
            File.Delete(datei)
        End Try
    End Sub

    <Fact>
    Public Sub GLMenuVerwKopieren_behaelt_das_Menue_das_ersetzt_werden_soll_wenn_keine_Datei_geladen_ist()
        Anmelden()
        Sql("DELETE FROM ADMEN WHERE VERFAHREN = ? AND NAME = ?", "KA", "GLTESTZ")
        Sql("INSERT INTO ADMEN (VERFAHREN, NAME, ART, TEXT, MEN_STUFE, UMEN_STUFE, LFD_NR) VALUES (?, ?, ?, ?, ?, ?, ?)", "KA", "GLTESTZ", "M", "Stammdaten", 1, 2, 1)
        Try
            ' Yes answers the question whether to replace the existing menu.
            MitAntwort(DialogResult.Yes,
                Sub()
                    Using frm As New GL.GLMenuVerwKopieren With {.EincnnstrgDBIBS = GL.iBSVariable.GLDLLVar.cnnStrgDBIBS, .EinVERFAHREN = "KA"}
                        frm.Show()
                        Application.DoEvents()
                        CType(Finde(Of Control)(frm, "uosWoher"), Object).Value = "DATEI"
                        Finde(Of Control)(frm, "uteNAME").Text = "GLTESTZ"
                        Klick(frm, "btnSpeichern")
                    End Using
                End Sub)
            ' The exact sequence: the replace question, then that the file holds no menu, then
            ' that nothing was created.
            Assert.Equal({"Das Menü ist bereits vorhanden. Soll es ersetzt werden?", "Die Datei enthält kein Menü", "Menü wurde nicht angelegt"}, meldungen)
            ' The existing menu keeps its single row.
            Assert.Equal(1, Sql("SELECT TEXT FROM ADMEN WHERE VERFAHREN = ? AND NAME = ?", "KA", "GLTESTZ").Rows.Count)
        Finally
            Sql("DELETE FROM ADMEN WHERE VERFAHREN = ? AND NAME = ?", "KA", "GLTESTZ")
        End Try
    End Sub

    ' GLADRESSENBRIEF from GLADRESSEN's menu (Programme > Serienbriefe und Aufkleber), as the program
    ' starts it from KABPR111: the window opens on the screen; "Neuer Text", a name typed into the text
    ' list's new row, a click into the text editor, the letter typed there, "Text speichern" and "Abbruch"
    ' store a text, and two texts made so are listed again.
    <Fact>
    Public Sub GLADRESSENBRIEF_aus_GLADRESSEN_speichert_zwei_getippte_neue_Texte()
        ' The texts of GLADRESSENBRIEF are deleted before the run and again after it is read back.
        Dim leer = Sub() B03Tests.Abfrage(B03Tests.CnnDBIBS, "DELETE FROM GLRTFTEXT WHERE PROGRAMM = 'GLADRESSENBRIEF'")
        leer()
        ' Steps queued with Dann run when Starte is called; sichtbar and liste are filled by those
        ' steps and read after Starte returns.
        Dim l As New B03Tests.Lauf
        Dim sichtbar As Boolean, liste As String = ""
        Adressen(l)
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("GLADRESSEN"), "tsmiGLAdressenBriefe"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("GLADRESSENBRIEF")
                   ' The window's top-left corner has to lie within the working area of its
                   ' screen.
                   sichtbar = Screen.FromControl(f).WorkingArea.Contains(f.Location)
                   Dim reiter As Object = Finde(Of Control)(f, "utcPGM")
                   reiter.SelectedTab = reiter.Tabs(1)
                   For Each name In {"Serienbrief 1", "Serienbrief 2"}
                       Klick(f, "btnNeu")
                       Schreibe(f, name)
                       MausKlick(Finde(Of Control)(f, "LLRTFCTexte"))
                       Schreibe(f, "Sehr geehrte Damen und Herren")
                       Klick(f, "btnTextSpeichern")
                       Klick(f, "btnEnde")      ' It reads "Abbruch" after the typing: the edit ends, the list takes the next new text.
                   Next
                   ' The text names as listed, joined by commas.
                   liste = String.Join(",", Finde(Of UltraGrid)(f, "ugTexte").Rows.Cast(Of UltraGridRow)().Select(Function(r) CStr(r.Cells("BEZ").Value)))
                   f.Close()
               End Sub)
        l.Dann(Sub() l.Offen("GLADRESSEN").Close())
        Starte(l)
        ' Each stored name gets "+Text" when its RTF contains the typed letter, for example
        ' "Serienbrief 1+Text".
        Dim gespeichert As String = String.Join(",", B03Tests.Abfrage(B03Tests.CnnDBIBS, "SELECT BEZ, RTFTEXT FROM GLRTFTEXT WHERE PROGRAMM = 'GLADRESSENBRIEF' ORDER BY LFDNR").Rows.Cast(Of DataRow).Select(Function(r) r(0) & If(CStr(r(1)).Contains("Sehr geehrte"), "+Text", "")))
        ' The texts are removed before the asserts run.
        leer()
        ' No message may appear during the run.
        Assert.Empty(l.Meldungen)
        Assert.True(sichtbar, "the window opens off the screen")
        Assert.Equal({"Serienbrief 1,Serienbrief 2", "Serienbrief 1+Text,Serienbrief 2+Text"}, {liste, gespeichert})
    End Sub

    ''' <summary>Runs l from KABPR111.</summary>
    Private Shared Sub Starte(l As B03Tests.Lauf)
        ' Without the sign-on's menu of an earlier test of the class (StandardMenue 111), whose question on closing KABPR111 the run's end would not answer.
        Dim menue As Object = B03Tests.Glob("StandardMenue")
        ' The global is emptied only for the run and then restored, so later tests find the
        ' previous value.
        B03Tests.Glob("StandardMenue") = ""
        l.Starte("KABPR111")
        B03Tests.Glob("StandardMenue") = menue
    End Sub

    ''' <summary>Opens GLADRESSEN from KABPR111's menu as the program does.</summary>
    Private Shared Sub Adressen(l As B03Tests.Lauf)
        l.Dann(Sub()
                   ' The program tables BAR's start makes (iBSStartSettings), through which GL's menus start their screens.
                   Dim ds As DataSet = New BAR.AppVariable().dsiBS
                   ds.Tables.Add("PGM").Columns.Add("NAME") : ds.Tables("PGM").Columns.Add("BEZ")
                   ds.Tables.Add("AKTIVEPGM").Columns.Add("NAME") : ds.Tables("AKTIVEPGM").Columns.Add("FORM", GetType(Object)) : ds.Tables("AKTIVEPGM").Columns.Add("MENUITEM", GetType(Object))
                   ' The menu item is clicked after the tables have been added.
                   CType(B03Tests.Teil(l.Haupt, "tsm_GLADRESSEN"), ToolStripMenuItem).PerformClick()
               End Sub)
    End Sub

    ''' <summary>A new address named name in GLADRESSEN (from its menu), its bank tab open; then one step per entry of banken, each typed into the bank grid's add row.</summary>
    Private Shared Sub NeueAdresseMitBanken(l As B03Tests.Lauf, name As String, spalte As String, banken As String())
        Adressen(l)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("GLADRESSEN")
                   Klick(f, "btnNeu")
                   Finde(Of Control)(f, "uteNAME1").Text = name
                   CType(Finde(Of Control)(f, "uosKZ_LAND"), Object).Value = "1"
                   Dim reiter As Object = Finde(Of Control)(f, "utcPGM")
                   reiter.SelectedTab = reiter.Tabs("BANKVERB")
               End Sub)
        ' Each bank is its own step, so one entry is handled before the next begins.
        For Each b In banken
            ' The value is copied into a local so each step types its own bank.
            Dim text As String = b
            l.Dann(Sub()
                       Dim f As Form = l.Offen("GLADRESSEN")
                       Dim grid = Finde(Of UltraGrid)(f, "ugBANKVERB")
                       Dim view = grid.Controls.OfType(Of DataGridView)().Single()
                       ' A click into the add row's cell of the given column, the last row of the
                       ' inner DataGridView.
                       MausKlick(view, view.GetCellDisplayRectangle(view.Columns(spalte).Index, view.RowCount - 1, False))
                       Schreibe(f, text)
                       ' Tab goes to whatever control has the focus after typing.
                       B07Tests.Taste(ScreenControlsTests.Fokus(f), Keys.Tab)
                   End Sub)
        Next
    End Sub

    ''' <summary>The bank rows of the address named name, as stored (number, name and bank code where given, in LFDNR order).</summary>
    Private Shared Function Banken(name As String) As String()
        ' Empty and null values are dropped, so a row 1, "Konto A" with no bank code gives "1
        ' Konto A".
        Return B03Tests.Abfrage(B03Tests.CnnDBIBS, "SELECT B.LFDNR, B.BEZ, B.BLZ FROM GLBANKVERB B JOIN GLADRES A ON A.IDENT = B.IDENT WHERE A.NAME1 = ? ORDER BY B.LFDNR", name).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(w) CStr(If(IsDBNull(w), "", w)).Trim()).Where(Function(w) w <> ""))).ToArray()
    End Function

    ' GLADRESSEN from KABPR111's menu: a new address with three bank connections, each named in the
    ' bank grid's add row, is saved, and shown again after the save (read back) it lists all three.
    <Fact>
    Public Sub GLADRESSEN_speichert_eine_Adresse_mit_drei_Bankverbindungen()
        Dim l As New B03Tests.Lauf
        Dim zeilen As String() = {}
        NeueAdresseMitBanken(l, "Drei Banken GmbH", "BEZ", {"Konto A", "Konto B", "Konto C"})
        ' The save is triggered by a mouse click, as a user would.
        l.Dann(Sub() MausKlick(Finde(Of Control)(l.Offen("GLADRESSEN"), "btnSpeichern")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("GLADRESSEN")
                   ' The grid is read after the save, so it shows the rows as read back.
                   zeilen = Finde(Of UltraGrid)(f, "ugBANKVERB").Rows.Cast(Of UltraGridRow).Select(Function(r) r.Cells("LFDNR").Text & " " & r.Cells("BEZ").Text).ToArray()
                   f.Close()
               End Sub)
        Starte(l)
        Assert.Empty(l.Meldungen)
        ' The grid and the database must both list three banks numbered 1 to 3.
        Assert.Equal({"1 Konto A", "2 Konto B", "3 Konto C"}, zeilen)
        Assert.Equal({"1 Konto A", "2 Konto B", "3 Konto C"}, Banken("Drei Banken GmbH"))
    End Sub

    ' GLADRESSEN from KABPR111's menu, tab "Bankverbindungen" of a new address: two banks typed one
    ' after the other, each by the start of its bank code in the grid's add row and Tab (the look-up
    ' fills it), stand in two rows and are saved with the address.
    <Fact>
    Public Sub GLADRESSEN_nimmt_zwei_nacheinander_getippte_Banken_in_zwei_Zeilen_auf()
        B03Tests.Abfrage(B03Tests.CnnDBIBS, "DELETE FROM GLBANKDB WHERE BLZ IN ('37040044', '60050101')")
        ' Two banks in one insert, each to be found by the first four digits of its code.
        B03Tests.Abfrage(B03Tests.CnnDBIBS, "INSERT INTO GLBANKDB (BLZ, LFDNR, VKBEZ, PLZ, ORT, BIC, KZ_BLZ_EIGEN) VALUES ('37040044', '000001', 'Commerzbank', '50667', 'Köln', 'COBADEFFXXX', 1), ('60050101', '000002', 'Landesbank Baden-Württemberg', '70173', 'Stuttgart', 'SOLADEST600', 1)")
        Dim l As New B03Tests.Lauf
        Dim zeilen As String() = {}
        ' Only the start of each bank code is typed; the lookup fills the rest.
        NeueAdresseMitBanken(l, "Zwei Banken GmbH", "BLZ", {"3704", "6005"})
        l.Dann(Sub()
                   Dim f As Form = l.Offen("GLADRESSEN")
                   ' BLZ and the bank text of each grid row are read before the save.
                   zeilen = Finde(Of UltraGrid)(f, "ugBANKVERB").Rows.Cast(Of UltraGridRow).Select(Function(r) r.Cells("BLZ").Text & " " & r.Cells("T_BLZ").Text).ToArray()
                   MausKlick(Finde(Of Control)(f, "btnSpeichern"))
               End Sub)
        l.Dann(Sub() l.Offen("GLADRESSEN").Close())
        Starte(l)
        Assert.Empty(l.Meldungen)
        Assert.Equal({"37040044 Commerzbank Köln", "60050101 Landesbank Baden-Württemberg Stuttgart"}, zeilen)
        ' Both banks are saved, numbered 1 and 2, with name, town and code.
        Assert.Equal({"1 Commerzbank Köln 37040044", "2 Landesbank Baden-Württemberg Stuttgart 60050101"}, Banken("Zwei Banken GmbH"))
    End Sub

    ' GLADRESSEN from KABPR111's menu, tab "Bankverbindungen" of a new address: Tab after the bank code
    ' typed into the add row (the look-up fills the bank) passes over the bank's name, which the code
    ' disables, to Konto-Nr.: the account number typed next is saved with the bank.
    <Fact>
    Public Sub GLADRESSEN_nimmt_die_nach_Bankleitzahl_und_Tab_getippte_Kontonummer_auf()
        B03Tests.Abfrage(B03Tests.CnnDBIBS, "DELETE FROM GLBANKDB WHERE BLZ = '37040044'")
        B03Tests.Abfrage(B03Tests.CnnDBIBS, "INSERT INTO GLBANKDB (BLZ, LFDNR, VKBEZ, PLZ, ORT, BIC, KZ_BLZ_EIGEN) VALUES ('37040044', '000001', 'Commerzbank', '50667', 'Köln', 'COBADEFFXXX', 1)")
        Dim l As New B03Tests.Lauf
        ' The full code is typed, and the Tab that follows is expected to skip the disabled bank
        ' name.
        NeueAdresseMitBanken(l, "Konto Tab GmbH", "BLZ", {"37040044"})
        l.Dann(Sub()
                   Dim f As Form = l.Offen("GLADRESSEN")
                   For Each c As Char In "1234567890"
                       ' Each digit is sent first as a key, its character code taken as the Keys
                       ' value ('1' is 49, Keys.D1), then as a typed character.
                       B07Tests.Taste(ScreenControlsTests.Fokus(f), CType(AscW(c), Keys))
                       Schreibe(f, c)
                   Next
                   MausKlick(Finde(Of Control)(f, "btnSpeichern"))
               End Sub)
        l.Dann(Sub() l.Offen("GLADRESSEN").Close())
        Starte(l)
        Assert.Empty(l.Meldungen)
        ' BLZ and account number are flattened into one string and must read "37040044
        ' 1234567890".
        Assert.Equal("37040044 1234567890", String.Join(" ", B03Tests.Abfrage(B03Tests.CnnDBIBS, "SELECT B.BLZ, B.KONTO FROM GLBANKVERB B JOIN GLADRES A ON A.IDENT = B.IDENT WHERE A.NAME1 = ?", "Konto Tab GmbH").Rows.Cast(Of DataRow).SelectMany(Function(r) r.ItemArray).Select(Function(w) CStr(If(IsDBNull(w), "", w)).Trim())))
    End Sub

    ' GLADRESSENEINSTELL, tab "Gruppen und Untergruppen": a group typed into the add row, then
    ' "zurück" instead of "Speichern", leaves the list as it is stored.
    <Fact>
    Public Sub GLADRESSENEINSTELL_verwirft_mit_zurueck_die_getippte_Gruppe()
        Anmelden()
        Dim knopf = "", gruppen As String() = Nothing
        MitAntwort(DialogResult.OK,
            Sub()
                Using frm As New GL.GLADRESSENEINSTELL
                    frm.Show()
                    Application.DoEvents()
                    Dim reiter As Object = Finde(Of Control)(frm, "utcPGM")
                    ' The tab is made both active and selected.
                    reiter.Tabs("ADR_GRUPPEN").Active = True
                    reiter.Tabs("ADR_GRUPPEN").Selected = True
                    Application.DoEvents()
                    Dim grid = Finde(Of UltraGrid)(frm, "ugGruppen")
                    ' The row index equals the number of rows, which addresses the add row below
                    ' the existing groups.
                    Tippe(grid, grid.Rows.Count, "BEZ", "Testgruppe")
                    ' The button's caption is read after the typing; the test expects "zurück".
                    knopf = Finde(Of Button)(frm, "btnEnde").Text
                    Klick(frm, "btnEnde")
                    ' Convert.ToString turns a null cell into an empty string.
                    gruppen = grid.Rows.Cast(Of UltraGridRow)().Select(Function(r) Convert.ToString(r.Cells("BEZ").Value)).ToArray()
                End Using
            End Sub)
        Assert.Equal("zurück", knopf)
        ' The typed group must not remain in the list.
        Assert.DoesNotContain("Testgruppe", gruppen)
    End Sub

    ''' <summary>Types text as the keyboard does: each character goes to the control of the window that has the focus, if one has.</summary>
    Private Shared Sub Schreibe(frm As Form, text As String)
        For Each c As Char In text
            ' The focused control is looked up again for each character, since a character may
            ' move the focus.
            Dim ziel As Control = ScreenControlsTests.Fokus(frm)
            ' The character's code goes into wParam; lParam stays zero.
            If ziel IsNot Nothing Then GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ziel, {Message.Create(ziel.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})      ' WM_CHAR
        Next
    End Sub

    ''' <summary>A click of the left mouse button into the middle of a control (or of its part feld), as the window system hands it on.</summary>
    Private Shared Sub MausKlick(ctl As Control, Optional feld As Drawing.Rectangle = Nothing)
        ' A rectangle left at its default is empty, so the whole client area is used.
        If feld.IsEmpty Then feld = ctl.ClientRectangle
        ' The y coordinate goes into the high 16 bits and x into the low ones. For a client area
        ' of 100 by 20, that is (10 << 16) | 50 = 655410.
        Dim punkt As New IntPtr((feld.Y + feld.Height \ 2) << 16 Or (feld.X + feld.Width \ 2))
        For Each m In {&H201, &H202}      ' WM_LBUTTONDOWN, WM_LBUTTONUP
            ' wParam is 1 on button down, marking the left button as pressed, and 0 on button up.
            GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {Message.Create(ctl.Handle, m, New IntPtr(If(m = &H201, 1, 0)), punkt)})
        Next
        ' DoEvents lets the messages the click caused run before the next step.
        Application.DoEvents()
    End Sub

End Class
