Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' GL's shared code as BAR calls it after the start: the NLS check of the DBIBS connection, the
''' List &amp; Label export, the ELO archive over the index server and the bank code to IBAN button of
''' the bank screen (each through the stand-ins of stubs/).
''' </summary>
Public Class GLLibraryTests
    Implements IDisposable

    Private Shared ReadOnly LoginXml As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "db", "out", "LOGIN.XML")
    Private ReadOnly meldungen As New List(Of String)
    Private ReadOnly antworter As New Timer With {.Interval = 200}
    Private ReadOnly ordner As String = Path.Combine(Path.GetTempPath(), "glcheck_" & Guid.NewGuid().ToString("N"))

    ''' <summary>Reads the login XML as BAR's iBSStartSettings does and fills GLDLLVar as its AppVariable does.</summary>
    Public Sub New()
        Dim programm = "", dsn = "", user = "", pwd = "", typ = "", kaDsn = "", kaUser = "", kaPwd = "", benutzer = ""
        Dim firma As Integer
        GL.iBSVariable.InitGLDLLVar()
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = True
        Assert.True(GL.GLModule.Lese_LOGIN_XML({"BAR.exe", LoginXml}, "KA", programm, dsn, user, pwd, typ, kaDsn, kaUser, kaPwd, firma, benutzer, New DataSet))
        GL.iBSVariable.GLDLLVar.cnnStrgDBIBS = "uid=" & user & ";" & "dsn=" & dsn & ";" & "pwd=" & pwd
        GL.iBSVariable.GLDLLVar.DBIBS_DBTYP = typ
        GL.iBSVariable.GLDLLVar.Firma = firma
        GL.iBSVariable.GLDLLVar.Benutzer = benutzer
        Directory.CreateDirectory(ordner)
        ' Each message box is answered with its default button and its text kept.
        AddHandler antworter.Tick,
            Sub()
                Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                If box Is Nothing Then Return
                meldungen.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                box.DialogResult = DialogResult.OK
            End Sub
        antworter.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        antworter.Dispose()
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = False
        Directory.Delete(ordner, True)
    End Sub

    ' BAR's start goes on only when NLS_LANG_ok reads 1.1 back as "1,1" over DBIBS.
    <Fact>
    Public Sub NLS_LANG_ok_accepts_the_DBIBS_connection_of_the_login_XML()
        Dim glb As New GL.telleRioGlobal
        Assert.True(glb.NLS_LANG_ok(GL.iBSVariable.GLDLLVar.cnnStrgDBIBS, "DBIBS", GL.iBSVariable.GLDLLVar.DBIBS_DBTYP))
        Assert.Equal("ORACLE", GL.iBSVariable.GLDLLVar.DBIBS_DBTYP)
        Assert.Empty(meldungen)
    End Sub

    ' XLS goes to a new file in the temp folder, whose path comes back; PDF goes to the given path.
    <Fact>
    Public Sub LLAufruf_exports_the_table_as_XLS_and_PDF()
        Dim dt As New DataTable("Adressen")
        dt.Columns.Add("IDENT", GetType(Integer))
        dt.Columns.Add("NAME1", GetType(String))
        dt.Rows.Add(4711, "Testbau GmbH")
        dt.Rows.Add(4712, "Hochbau KG")
        Dim vorlage = Path.Combine(ordner, "GLADRESSEN.lst")

        Dim xls As String = ""
        Assert.True(New GL.LLAufruf().Starten("", "glcheck", vorlage, dt, combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.None, GL.LLAufruf.CLSAusgabeFormat.XLS, xls))
        Assert.EndsWith("glcheck-GLADRESSEN0.XLS", xls)
        Dim inhalt = File.ReadAllText(xls.Replace("\", Path.DirectorySeparatorChar))
        Assert.Contains("4711" & vbTab & "Testbau GmbH", inhalt)
        Assert.Contains("4712" & vbTab & "Hochbau KG", inhalt)
        File.Delete(xls.Replace("\", Path.DirectorySeparatorChar))

        Dim pdf As String = Path.Combine(ordner, "Liste.xlsx")
        Assert.True(New GL.LLAufruf().Starten("", "glcheck", vorlage, dt, combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.None, GL.LLAufruf.CLSAusgabeFormat.PDFAusgabe, pdf))
        Dim bytes = File.ReadAllBytes(Path.Combine(ordner, "Liste.PDF"))
        Assert.StartsWith("%PDF", Text.Encoding.ASCII.GetString(bytes, 0, 4))
        Assert.Empty(meldungen)
    End Sub

    ' A supplier's folder is filed with its account in index line 1 and found again by the account.
    <Fact>
    Public Sub ELO_folder_is_filed_and_found_by_its_account()
        EloArchivEinrichten()
        Dim ordnerId As String = ""
        Assert.True(GL.DMSELO.EloPrivito_OrdnerAnlegen("K", 70001, "Testlieferant GmbH", ordnerId))
        Assert.NotEqual("", ordnerId)
        Dim konto As String = ""
        Assert.True(GL.DMSELO.EloHoleWertAusVerschlagwortung(ordnerId, 1, konto))
        Assert.Equal("70001", konto)

        Dim name As String = ""
        Assert.Equal(CInt(ordnerId), GL.DMSELO.EloPrivito_OrdnerSuchen("K", 70001, name))
        Assert.Equal("Testlieferant GmbH", name)
        Assert.Equal(-1, GL.DMSELO.EloPrivito_OrdnerSuchen("K", 70002, name))
        Assert.Empty(meldungen)
    End Sub

    ''' <summary>The ELO archive of the stand-in in the test folder; its folder mask 1 "Ordner" has index line 1 keyed KTO.</summary>
    Private Sub EloArchivEinrichten()
        Environment.SetEnvironmentVariable("ELO_IX_STORE", ordner)
        With GL.iBSVariable.GLDLLVar
            .ELO_Client = GL.iBSVariable.enumELOClient.Ohne
            .ELO_IndexserverURL = "http://localhost:9090/ix-Archiv/ix"
            .ELO_Benutzer = "IBS"
            .ELO_Passwort = "ibs"
            .ELO_RunAs = ""
            .ELO_Privito_KRED_Ordner_Id = "1"
            .ELO_Privito_Feld_DKSuche = "KTO"
        End With
        Dim archiv = Path.GetInvalidFileNameChars().Aggregate(GL.iBSVariable.GLDLLVar.ELO_IndexserverURL, Function(n, c) n.Replace(c, "_"c))
        archiv = Path.Combine(ordner, archiv)
        Directory.CreateDirectory(archiv)
        File.WriteAllText(Path.Combine(archiv, "masks.txt"), "1;Ordner;;KTO" & Environment.NewLine)
    End Sub

    Private Shared Sub Sql(text As String, ParamArray werte As Object())
        Using cnn As New Odbc.OdbcConnection(GL.iBSVariable.GLDLLVar.cnnStrgDBIBS), cmd As New Odbc.OdbcCommand(text, cnn)
            cnn.Open()
            For Each w In werte
                cmd.Parameters.AddWithValue("p" & cmd.Parameters.Count, w)
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' OAT's incoming invoice, its rows not stored in ID_LFDNR order: index line 9 gets the gross
    ' less VAT less each line whose tax key has RNG 2 (119 - 19 - 30); only the header row has a
    ' counter account, so the cost field 39 holds its one entry.
    <Fact>
    Public Sub ELO_OAT_invoice_takes_the_RNG_2_lines_off_the_net_amount()
        EloArchivEinrichten()
        Dim belegId As String = ""
        Assert.True(GL.DMSELO.EloPrivito_OrdnerAnlegen("K", 70003, "Testlieferant GmbH", belegId))
        Sql("INSERT INTO GLSL_UST (FIRMA, GRP, SL_UST, ART, SATZ, RNG, BEZ) VALUES (?, ?, ?, ?, ?, ?, ?)", 1, "GLOBAL", 91, 1, 19, 2, "Test RNG 2")
        Dim kunde = GL.iBSVariable.GLDLLVar.KundenKuerzel
        With GL.iBSVariable.GLDLLVar
            .KundenKuerzel = "OAT"
            .ELO_OAT_EINRNG_Mask_Id = "1"
            .FIGRP_SL_UST = "GLOBAL"
            .FIGRP_SL_UST_FIRMA = 1
        End With
        Dim dt As New DataTable
        For Each spalte In "IDENT_ARCHIV FIRMA ID_LFDNR SL_UST BETRAG_EU UST_BETRAG_EU DAT_BELEG REF KTO KTOA TEXT BELKR BELA ZB BUMO KTOA_GKTO GKTO ABT KOSTENSTELLE KZ_SPERRE TEXT_GB BELEG".Split(" "c)
            dt.Columns.Add(spalte, If(spalte = "ID_LFDNR", GetType(Integer), GetType(Object)))
        Next
        dt.Rows.Add("DMS-" & belegId, 1, 1, 91, 30, 0, Date.Today)
        dt.Rows.Add("DMS-" & belegId, 1, 0, 1, 119, 19, Date.Today, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 4400)
        Try
            Assert.True(GL.DMSELO.ELOOAT_EinRng_FIRECHBU2FIBUCH(dt))
        Finally
            GL.iBSVariable.GLDLLVar.KundenKuerzel = kunde
        End Try
        Dim netto As String = ""
        Assert.True(GL.DMSELO.EloHoleWertAusVerschlagwortung(belegId, 9, netto))
        Assert.Equal("70,00", netto)
        Dim ix = New EloixClient.IndexServer.IXConnFactory(GL.iBSVariable.GLDLLVar.ELO_IndexserverURL, "glcheck", "1.0").Create("IBS", "ibs", "", "").Ix
        Assert.Single(ix.checkoutSord(belegId, EloixClient.IndexServer.EditInfoC.mbSord, EloixClient.IndexServer.LockC.NO).sord.objKeys(39).data)
        Assert.Empty(meldungen)
    End Sub

    ' A posting with its own archive number and a primary posting: outside SDS its own number
    ' counts, under SDS the primary posting's.
    <Fact>
    Public Sub DMSDokumentDa_follows_the_primary_posting_only_under_SDS()
        Sql("INSERT INTO FIBUCH (FIRMA, JOURNAL_NR, BELKR, USER_NR, LFD_NR_USER, TEXT2, JOURNAL_NR_PR, LFD_NR_USER_PR) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", 1, 9104, 1, 1, 1, "DMS-URBUCHUNG", "0", "0")
        Sql("INSERT INTO FIBUCH (FIRMA, JOURNAL_NR, BELKR, USER_NR, LFD_NR_USER, TEXT2, JOURNAL_NR_PR, LFD_NR_USER_PR) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", 1, 9104, 1, 1, 2, "DMS-EIGEN", "9104", "1")
        Dim archivsystem = GL.iBSVariable.GLDLLVar.Archivsystem
        Try
            GL.iBSVariable.GLDLLVar.Archivsystem = GL.iBSVariable.enumArchivsystem.ELO
            Assert.Equal("DMS-EIGEN", GL.DMSAllgemein.DMSDokumentDa(1, 9104, 1, 1, 2, ""))
            GL.iBSVariable.GLDLLVar.Archivsystem = GL.iBSVariable.enumArchivsystem.SDS
            Assert.Equal("DMS-URBUCHUNG", GL.DMSAllgemein.DMSDokumentDa(1, 9104, 1, 1, 2, ""))
        Finally
            GL.iBSVariable.GLDLLVar.Archivsystem = archivsystem
        End Try
        Assert.Empty(meldungen)
    End Sub

    ' The bank screen's button turns bank code and account into BIC and IBAN; an unknown bank code
    ' leaves both empty with a message. (The button's Click, raised on the form as built.)
    <Fact>
    Public Sub Bank_screen_turns_bank_code_and_account_into_IBAN()
        Using frm As New GL.FIBANKEN
            Dim feld = Function(name As String) CType(GetType(GL.FIBANKEN).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), Control)
            Dim blz As Object = feld("uneBLZ")
            Dim klick = Sub() GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(feld("btnBLZKTO2BICIBAN"), {EventArgs.Empty})
            feld("uteIBAN").Text = ""
            feld("uteSWIFT").Text = ""
            blz.Value = 37040044
            feld("uteBANKKTO").Text = "532 013-000"
            klick()
            Assert.Equal("DE89370400440532013000", feld("uteIBAN").Text)
            Assert.Equal("COBADEFFXXX", feld("uteSWIFT").Text)
            Assert.Empty(meldungen)

            feld("uteIBAN").Text = ""
            blz.Value = 99999999
            klick()
            Assert.Equal("", feld("uteIBAN").Text)
            Assert.Single(meldungen)
            Assert.StartsWith("BLZ nicht gefunden", meldungen(0))
        End Using
    End Sub

End Class
