' Integration tests that log in the way BAR does, then check the ODBC connections and drive the
' GLADRESSEN form against the database. Each test first calls Anmelden, which reads LOGIN.XML
' through GL's reader, builds two ODBC connection strings and copies the login values into the
' shared GLDLLVar. The address test seeds two GLADRES rows, runs the form's search and checks the
' grid, then deletes the rows. The bank test turns service mode off so dialogs appear, and a timer
' answers each one Yes while recording its text.
Imports System.Data.Odbc
Imports System.IO
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

''' <summary>
''' GL as BAR joins it at the start (iBSStartSettings): the login XML that db/setup.sh writes gives
''' the connections, and a GL screen runs on them.
''' </summary>
Public Class GLTests

    ''' <summary>
    ''' Climbs five directory levels from the test assembly's base directory to db/out, so it
    ''' depends on the depth of the build output folder.
    ''' </summary>
    Private Shared ReadOnly LoginXml As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "db", "out", "LOGIN.XML")

    ''' <summary>Reads the login XML as BAR does and fills GLDLLVar as BAR's AppVariable does.</summary>
    Private Shared Function Anmelden(ByRef cnnDBIBS As String, ByRef cnnKAIBS As String) As Boolean
        ' All of these are filled through ByRef arguments by Lese_LOGIN_XML.
        Dim programm = "", dsn = "", user = "", pwd = "", typ = "", kaDsn = "", kaUser = "", kaPwd = "", benutzer = ""
        Dim firma As Integer
        ' Runs before the assignments below, so they are applied to GLDLLVar after it has been
        ' initialised.
        GL.iBSVariable.InitGLDLLVar()
        ' As in a run from the service: an error goes to ADLOGBUCH instead of a dialog that waits.
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = True
        ' The array mimics BAR's command line with the XML path as its argument. A failed read
        ' returns False, so the caller's Assert.True fails.
        If Not GL.GLModule.Lese_LOGIN_XML({"BAR.exe", LoginXml}, "KA", programm, dsn, user, pwd, typ, kaDsn, kaUser, kaPwd, firma, benutzer, New DataSet) Then Return False
        ' For example, user "u", dsn "D" and pwd "p" give "uid=u;dsn=D;pwd=p". Only the DBIBS
        ' string is also stored in GLDLLVar.
        cnnDBIBS = "uid=" & user & ";dsn=" & dsn & ";pwd=" & pwd
        cnnKAIBS = "uid=" & kaUser & ";dsn=" & kaDsn & ";pwd=" & kaPwd
        GL.iBSVariable.GLDLLVar.cnnStrgDBIBS = cnnDBIBS
        GL.iBSVariable.GLDLLVar.DBIBS_DBTYP = typ
        GL.iBSVariable.GLDLLVar.Firma = firma
        GL.iBSVariable.GLDLLVar.Benutzer = benutzer
        ' A successful read still yields False unless the XML names program LOGIN and firm 1.
        Return programm = "LOGIN" AndAlso firma = 1
    End Function

    <Fact>
    Public Sub Lese_LOGIN_XML_gibt_beide_Verbindungen()
        Dim cnnDBIBS = "", cnnKAIBS = ""
        Assert.True(Anmelden(cnnDBIBS, cnnKAIBS))
        ' Open throws on a bad DSN or bad credentials, which fails the test before the state
        ' check.
        For Each cnn In {cnnDBIBS, cnnKAIBS}
            Using verbindung As New OdbcConnection(cnn)
                verbindung.Open()
                Assert.Equal(ConnectionState.Open, verbindung.State)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub GLADRESSEN_listet_die_Adressen_nach_der_Suche()
        Dim cnnDBIBS = "", cnnKAIBS = ""
        Assert.True(Anmelden(cnnDBIBS, cnnKAIBS))
        Using cnn As New OdbcConnection(cnnDBIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' Clears rows left by an earlier run that failed before its cleanup, so the inserts do
            ' not collide with them.
            cmd.CommandText = "DELETE FROM GLADRES WHERE IDENT IN (990001, 990002)"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO GLADRES (IDENT, NAME1, STATUS) VALUES (?, ?, ?)"
            ' The rows differ only in STATUS: the "A" row must appear after the search and the "Z"
            ' row must not.
            For Each adresse In {New Object() {990001, "Testbau GmbH", "A"}, New Object() {990002, "Testbau Inaktiv", "Z"}}
                ' The command is reused, so it is cleared each pass. ODBC binds the ? markers by
                ' the order of Add, not by name.
                cmd.Parameters.Clear()
                cmd.Parameters.Add("IDENT", OdbcType.Numeric).Value = adresse(0)
                cmd.Parameters.Add("NAME1", OdbcType.VarChar).Value = adresse(1)
                cmd.Parameters.Add("STATUS", OdbcType.VarChar).Value = adresse(2)
                cmd.ExecuteNonQuery()
            Next
            Try
                Using frm As New GL.GLADRESSEN
                    frm.Show()
                    ' Lets the form handle its pending messages before the button is clicked.
                    Application.DoEvents()
                    ' The mask opens in search mode; F8 (btnSpeichern) reads the active addresses.
                    CType(frm.Controls.Find("btnSpeichern", True)(0), Button).PerformClick()
                    Application.DoEvents()
                    Dim grid = CType(frm.Controls.Find("ugAnzeige", True)(0), UltraGrid)
                    ' Casts IDENT to Long so it compares equal to the 990001L literals.
                    Dim idents = grid.Rows.Cast(Of UltraGridRow).Select(Function(r) CLng(r.Cells("IDENT").Value)).ToList()
                    Assert.Contains(990001L, idents)
                    Assert.DoesNotContain(990002L, idents)
                End Using
            Finally
                ' The DELETE has no markers, so the leftover parameters are dropped. Running in
                ' Finally removes the rows even when an assert fails.
                cmd.Parameters.Clear()
                cmd.CommandText = "DELETE FROM GLADRES WHERE IDENT IN (990001, 990002)"
                cmd.ExecuteNonQuery()
            End Try
        End Using
    End Sub

    ' GLADRESSEN, tab "Bankverbindungen": the IBAN cell's check button with an empty BIC writes the
    ' bank code held in the IBAN, its bank and the account, once the message is answered Yes.
    <Fact>
    Public Sub GLADRESSEN_uebernimmt_aus_der_IBAN_Bankleitzahl_und_Konto()
        Dim cnnDBIBS = "", cnnKAIBS = ""
        Assert.True(Anmelden(cnnDBIBS, cnnKAIBS))
        ' With this off, messages show as dialogs, which the timer answers.
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = False
        Dim meldungen As New List(Of String)
        ' The ticks run during the DoEvents calls. Each one finds a form of type MessageBoxForm,
        ' reads its private msgbox_text and sets DialogResult to Yes, which closes the dialog.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                    If box Is Nothing Then Return
                    meldungen.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                    box.DialogResult = DialogResult.Yes
                End Sub
            t.Start()
            Using frm As New GL.GLADRESSEN
                frm.Show()
                Application.DoEvents()
                CType(frm.Controls.Find("btnNeu", True)(0), Button).PerformClick()
                Application.DoEvents()
                Dim reiter As Object = frm.Controls.Find("utcPGM", True)(0)
                reiter.SelectedTab = reiter.Tabs("BANKVERB")
                Application.DoEvents()
                Dim grid = CType(frm.Controls.Find("ugBANKVERB", True)(0), UltraGrid)
                Dim view = grid.Controls.OfType(Of DataGridView)().Single()
                view.Focus()
                ' The last row is the grid's slot for a new entry.
                view.CurrentCell = view("IBAN", view.RowCount - 1)
                view.BeginEdit(True)
                view.EditingControl.Text = "DE89370400440532013000"
                view.EndEdit()
                Application.DoEvents()
                ' The cell's check button raises the IBAN editor's EditorButtonClick, as in the grid.
                Dim ute = CType(frm.Controls.Find("uteIBAN", True)(0), Infragistics.Win.UltraWinEditors.EditorButtonControlBase)
                ' OnEditorButtonClick is not public, so it is invoked by reflection with the CHECK
                ' button.
                GetType(Infragistics.Win.UltraWinEditors.EditorButtonControlBase).GetMethod("OnEditorButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ute, {New Infragistics.Win.UltraWinEditors.EditorButtonEventArgs(ute.ButtonsRight("CHECK"))})
                Application.DoEvents()
                ' In a German IBAN, characters 5 to 12 hold the bank code and 13 to 22 the
                ' account: DE89 37040044 0532013000.
                Assert.Equal({"37040044", "Commerzbank", "0532013000"}, {grid.Rows(0).Cells("BLZ").Text, grid.Rows(0).Cells("T_BLZ").Text, grid.Rows(0).Cells("KONTO").Text})
            End Using
        End Using
        ' Exactly one recorded message may start with this text.
        Assert.Single(meldungen, Function(m) m.StartsWith("Aus der eingegebenen IBAN"))
    End Sub

End Class
