Imports System.Data.Odbc
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The GAEB XML import program (016_zalravo, JALRINEX-Import.exe) run through its main form as
''' BAR's KABDT111 starts it, against the KAIBS DSN.
''' </summary>
Public Class ZalravoTests
    Implements IDisposable

    ''' <summary>
    ''' Every table is cleaned and queried by this number.
    ''' </summary>
    Private Const Projekt As String = "ZTEST1"
    Private Const Verbindung As String = "DSN=KAIBS;UID=IBS;PWD=ibs"
    ''' <summary>
    ''' Test data is found three directories above the output folder.
    ''' </summary>
    Private Shared ReadOnly Daten As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "data")
    ' The program's path in the test folder (the runner may load a shadow copy from elsewhere).
    Private Shared ReadOnly Programm As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "JALRINEX-Import.exe")
    ''' <summary>
    ''' The timer in Importieren fills this list. xUnit makes a new instance of the class for each
    ''' test, so every test starts with it empty.
    ''' </summary>
    Private ReadOnly meldungen As New List(Of String)
    ''' <summary>
    ''' The My.Forms object is non-public in the program's assembly, so it is reached by reflection.
    ''' Reading its frm_jalrinex property creates the default form on demand.
    ''' </summary>
    Private Shared ReadOnly Forms As Object = GetType(zalravo.frm_jalrinex).Assembly.GetType("zalravo.My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)

    Public Sub New()
        For Each tabelle In {"KABPOS", "OKABPOS", "KABPOA"}
            Sql("DELETE FROM " & tabelle & " WHERE FIRMA = 1 AND PROJEKT = ?", Projekt)
        Next
        Sql("DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = ?", Projekt)
        Sql("INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1) VALUES (1, ?, 'Testprojekt')", Projekt)
        Sql("INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NEP) VALUES (1, ?, 1, 'N', 'Normalposition', 'F')", Projekt)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a copy because closing forms changes OpenForms while it is being walked.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Close()
            f.Dispose()
        Next
        ' Setting the default instance to Nothing clears it, so the next read of the property
        ' builds a new frm_jalrinex.
        Forms.GetType().GetProperty("frm_jalrinex").SetValue(Forms, Nothing)
    End Sub

    ''' <summary>
    ''' ODBC binds "?" markers by position, so the values must come in the order of the markers, and
    ''' the name "p" plays no part. Only text beginning with an upper-case "SELECT" returns rows;
    ''' any other statement gives an empty table.
    ''' </summary>
    Private Shared Function Sql(text As String, ParamArray werte As Object()) As DataTable
        Using con As New OdbcConnection(Verbindung), cmd As New OdbcCommand(text, con)
            For Each w In werte
                cmd.Parameters.AddWithValue("p", w)
            Next
            con.Open()
            Dim dt As New DataTable
            If text.StartsWith("SELECT") Then dt.Load(cmd.ExecuteReader()) Else cmd.ExecuteNonQuery()
            Return dt
        End Using
    End Function

    ''' <summary>
    ''' Shows the program's main form (the My.Forms instance its MyApplication starts) with the
    ''' command line KABDT111 builds; each message box is answered with antwort and its text kept.
    ''' </summary>
    Private Function Importieren(antwort As DialogResult, ParamArray parameter As String()) As zalravo.frm_jalrinex
        Dim frm As zalravo.frm_jalrinex = Forms.GetType().GetProperty("frm_jalrinex").GetValue(Forms)
        ' The program path goes first, as in the program's own argument list, followed by the
        ' parameters in the order KABDT111 builds them.
        frm.arguments = {Programm}.Concat(parameter).ToArray()
        ' The WinForms timer ticks on the UI thread while a modal box runs its message loop. It
        ' reads the box's private msgbox_text, and setting DialogResult closes the box.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                    If box Is Nothing Then Return
                    meldungen.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                    box.DialogResult = antwort
                End Sub
            t.Start()
            ' The tests query the database right after this returns, so they rely on the import
            ' having run while Show did its work.
            frm.Show()
        End Using
        Return frm
    End Function

    ''' <summary>
    ''' Sorting by OZ fixes the row indexes that the tests use, as in rows 1, 2 and 4 for the three
    ''' positions of kind F.
    ''' </summary>
    Private Shared Function Positionen() As DataTable
        Return Sql("SELECT OZ, KZ_STUFE, TEXT, LANG, LV_MENGE, DIM, POSART FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = ? ORDER BY OZ", Projekt)
    End Function

    <Fact>
    Public Sub ImportWritesTitlesPositionsAndProjectHeadAndZipsTheFile()
        ' The archive is named after the program with a .zip extension. Deleting it first makes
        ' the read below see only this run's archive.
        Dim zip = Path.ChangeExtension(Programm, "zip")
        File.Delete(zip)
        Dim frm = Importieren(DialogResult.OK, Path.Combine(Daten, "zalravo_lv.x83"), "1", Projekt, "ZTEST", ":KAIBS|IBS|ibs", "JNJNJN")

        Dim pos = Positionen()
        Assert.Equal(5, pos.Rows.Count)
        ' OZ order gives title, two positions, title, position: two T rows and three F rows, for
        ' five rows in all.
        Assert.Equal({"T", "F", "F", "T", "F"}, pos.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("KZ_STUFE"))).ToArray())
        Assert.Equal({120D, 85.5D, 14.25D}, pos.Select("KZ_STUFE = 'F'").Select(Function(r) CDec(r("LV_MENGE"))).ToArray())
        Assert.Equal("Planum herstellen", CStr(pos.Rows(2)("TEXT")).Trim())
        Assert.Equal("Streifenfundamente C25/30 einbauen.", CStr(pos.Rows(4)("LANG")).Trim())
        Assert.Equal({"m3", "m2", "m3"}, pos.Select("KZ_STUFE = 'F'").Select(Function(r) CStr(r("DIM"))).ToArray())
        Assert.Equal("Betonarbeiten", CStr(pos.Rows(3)("TEXT")).Trim())
        Assert.All(pos.Select("KZ_STUFE = 'F'"), Sub(r) Assert.Equal("N", CStr(r("POSART"))))

        Dim pro = Sql("SELECT KUERZEL, KUBEZ1, KUBEZ2 FROM KABPRO WHERE FIRMA = 1 AND NUMMER = ?", Projekt).Rows(0)
        Assert.Equal({"HALLE-7", "Neubau Lagerhalle 7", "Rohbauarbeiten"}, {CStr(pro(0)), CStr(pro(1)), CStr(pro(2))})

        Assert.True(frm.gezippt)
        Using archiv = Ionic.Zip.ZipFile.Read(zip)
            ' The entry path begins with the "ZTEST" parameter and ends with firm 1, the project
            ' and the file name.
            Assert.Contains(archiv.EntryFileNames, Function(n) n.StartsWith("ZTEST/") And n.EndsWith("/1/" & Projekt & "/zalravo_lv.x83"))
        End Using
    End Sub

    ' A long text past LANG's 7423 characters goes on in an OKABPOS segment, up to its last
    ' character; LANG ends with the segment's number.
    <Fact>
    Public Sub LongTextPastLangGoesOnInASegmentUpToItsLastCharacter()
        ' Each repeat is 46 characters, so 46 × 170 + 5 for "Ende!" = 7825, past LANG's 7423.
        Dim langtext = String.Concat(Enumerable.Repeat("Beton einbauen, verdichten und nachbehandeln. ", 170)) & "Ende!"
        Dim datei = Path.Combine(Path.GetTempPath(), "zalravo_langtext.x83")
        File.WriteAllText(datei, File.ReadAllText(Path.Combine(Daten, "zalravo_lv.x83")).Replace("Streifenfundamente C25/30 einbauen.", langtext))

        Importieren(DialogResult.OK, datei, "1", Projekt, "ZTEST", ":KAIBS|IBS|ibs", "JNJNJN")

        ' Only segment '0001' is joined. Rows(0) assumes exactly one such segment for the
        ' position.
        Dim teile = Sql("SELECT k.LANG, o.DATA FROM KABPOS k, OKABPOS o WHERE k.FIRMA = 1 AND k.PROJEKT = ? AND o.FIRMA = 1 AND o.PROJEKT = k.PROJEKT AND o.OZ = k.OZ AND o.SEGM = '0001'", Projekt).Rows(0)
        Dim lang = CStr(teile(0))
        Assert.EndsWith("0001", lang)
        ' Taking off the four-digit segment number and appending DATA rebuilds the text, which
        ' comes back followed by a newline.
        Assert.Equal(langtext & Environment.NewLine, lang.Remove(lang.Length - 4) & CStr(teile(1)))
    End Sub

    ' With the GAEB schema beside the program, a file that the schema accepts is imported.
    <Fact>
    Public Sub FileThatTheSchemaBesideTheProgramAcceptsIsImported()
        Dim xsd = Path.Combine(Path.GetDirectoryName(Programm), "GAEB_DA_XML.xsd")
        ' The schema accepts any content under a GAEB root in that namespace. Finally removes it
        ' so the other tests run without a schema.
        File.WriteAllText(xsd, "<xs:schema xmlns:xs=""http://www.w3.org/2001/XMLSchema"" targetNamespace=""http://www.gaeb.de/GAEB_DA_XML/200407"" elementFormDefault=""qualified""><xs:element name=""GAEB""><xs:complexType><xs:sequence><xs:any minOccurs=""0"" maxOccurs=""unbounded"" processContents=""skip""/></xs:sequence></xs:complexType></xs:element></xs:schema>")
        Try
            Importieren(DialogResult.OK, Path.Combine(Daten, "zalravo_lv.x83"), "1", Projekt, "ZTEST", ":KAIBS|IBS|ibs", "JNJNJN")
        Finally
            File.Delete(xsd)
        End Try

        Assert.Empty(meldungen.Where(Function(m) m.StartsWith("Fehler")))
        Assert.Equal(5, Positionen().Rows.Count)
    End Sub

    ' BAR's KABDT111, opened once, makes the empty position-kind replacement list (KAVOR
    ' KABDT111/PAEL); the import started afterwards reads it and writes the bill of quantities.
    <Fact>
    Public Sub ImportAfterKABDT111ReadsItsEmptyReplacementList()
        ' With the list's KAVOR rows removed, KABDT111 must report the list as missing and create
        ' it.
        Sql("DELETE FROM KAVOR WHERE PROGRAMM = 'KABDT111' AND BENUTZER IN ('IBS', 'PAEL')")
        Dim s As New B02Tests.Sitzung(Function(t) "F1") With {.Nummer = Projekt}
        s.Starte("KABDT111")
        Assert.Contains(s.Meldungen, Function(m) m.Contains("Die Positionsartenersetzungsliste fehlt"))

        Importieren(DialogResult.OK, Path.Combine(Daten, "zalravo_lv.x83"), "1", Projekt, "ZTEST", ":KAIBS|IBS|ibs", "JNJNJN")

        Assert.Equal(5, Positionen().Rows.Count)
    End Sub

    <Fact>
    Public Sub ImportIntoProjectWithPositionsAsksAndUpdatesThemInPlace()
        ' One existing position of kind F with quantity 1. After the Yes answer, the count stays
        ' at five and row 1 holds the imported 120, so the row was updated rather than duplicated.
        Sql("INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, LV_MENGE) VALUES (1, ?, '   :   :   :   :  1:      10:   ', 'F', 1)", Projekt)

        Importieren(DialogResult.Yes, Path.Combine(Daten, "zalravo_lv.x83"), "1", Projekt, "ZTEST", ":KAIBS|IBS|ibs", "JNJNJN")

        Assert.Contains(meldungen, Function(m) m.StartsWith("Es sind schon 1 Positionen"))
        Dim pos = Positionen()
        Assert.Equal(5, pos.Rows.Count)
        Assert.Equal(120D, CDec(pos.Rows(1)("LV_MENGE")))
    End Sub

    <Fact>
    Public Sub ImportWithAsnFileTakesTheConnectionFromItsDatkEntry()
        Dim asn = Path.Combine(Path.GetTempPath(), "zalravo_test.asn")
        ' The .asn file takes the place of the ":DSN|user|…" parameter; the DSN and user are read
        ' from its $DATK line under [PATHS].
        File.WriteAllLines(asn, {"[Logicals]", "ARCHIV=" & Path.GetTempPath(), "[PATHS]", "; Datenbank", "$DATK=ODBC:KAIBS|IBS|ibs"})

        Dim frm = Importieren(DialogResult.OK, Path.Combine(Daten, "zalravo_lv.x83"), "1", Projekt, "ZTEST", asn, "JNJNJN")

        Assert.Equal({"KAIBS", "IBS"}, {frm.Service_ibs, frm.KA_BENUTZER})
        Assert.Equal(5, Positionen().Rows.Count)
    End Sub

    <Fact>
    Public Sub FileThatIsNotGaebStopsWithMessageAndWritesNothing()
        Importieren(DialogResult.OK, Path.Combine(Daten, "zalravo_kein_gaeb.xml"), "1", Projekt, "ZTEST", ":KAIBS|IBS|ibs", "JNJNJN")

        ' Nothing is written, and KUERZEL stays null as the constructor left it.
        Assert.Contains(meldungen, Function(m) m.Contains("enthält kein Basiselement ""GAEB""") And m.EndsWith("Rechnung"))
        Assert.Equal(0, Positionen().Rows.Count)
        Assert.True(Sql("SELECT KUERZEL FROM KABPRO WHERE FIRMA = 1 AND NUMMER = ?", Projekt).Rows(0).IsNull(0))
    End Sub

    <Theory>
    <InlineData("0", Projekt, "Firma falsch")>
    <InlineData("1", "PROJEKT12345", "Projekt falsch")>
    Public Sub WrongCompanyOrProjectStopsBeforeTheImport(firma As String, projektNr As String, meldung As String)
        Importieren(DialogResult.OK, Path.Combine(Daten, "zalravo_lv.x83"), firma, projektNr, "ZTEST", ":KAIBS|IBS|ibs", "JNJNJN")

        Assert.Contains(meldungen, Function(m) m.Contains(meldung))
        Assert.Equal(0, Positionen().Rows.Count)
    End Sub

    <Fact>
    Public Sub ConnectParameterSetsDsnAndUserAndMasksThePassword()
        Dim frm As New zalravo.frm_jalrinex
        Dim para = ":KAIBS|IBS|ibs"

        Assert.True(frm.para_5_asn_odbc(para))

        Assert.True(frm.ODBC)
        Assert.Equal({"KAIBS", "IBS"}, {frm.Service_ibs, frm.KA_BENUTZER})
        Assert.Equal(":KAIBS|IBS|xxxxxxxxxx", para)
        frm.Dispose()
    End Sub

    ' A DA 84 file asks where its unit prices go: with the position option and no box ticked the
    ' check asks again; after Retry and one ticked box the dialog lets the import go on.
    <Fact>
    Public Sub Da84DialogGoesOnAfterRetryOnceABoxIsTicked()
        Dim datei = Path.Combine(Path.GetTempPath(), "zalravo_da84.x84")
        ' Changing DP from 83 to 84 in a copy of the same file makes it a DA 84 file.
        File.WriteAllText(datei, File.ReadAllText(Path.Combine(Daten, "zalravo_lv.x83")).Replace("<DP>83</DP>", "<DP>84</DP>"))
        Dim begonnen As Boolean = False
        Using t As New Timer With {.Interval = 300}
            AddHandler t.Tick,
                Sub()
                    Dim da84 = Application.OpenForms.OfType(Of zalravo.frm_DA84)().FirstOrDefault()
                    If da84 Is Nothing OrElse begonnen Then Return
                    ' The flag is set before the clicks because the first click shows a message
                    ' box whose modal loop lets this timer tick again; without it the handler
                    ' would reenter.
                    begonnen = True
                    Dim knopf = Function(name As String) da84.Controls.Find(name, True)(0)
                    CType(knopf("RB_EP_POS"), RadioButton).Checked = True
                    CType(knopf("bt_einlesen"), Button).PerformClick()
                    CType(knopf("CB_ZEP"), CheckBox).Checked = True
                    CType(knopf("bt_einlesen"), Button).PerformClick()
                    ' The position option with no box ticked gives "Nichts ausgewählt" once. If a
                    ' second one appears, the ticked box did not help, and Abbruch ends the dialog
                    ' so the test fails instead of hanging.
                    If meldungen.FindAll(Function(m) m = "Nichts ausgewählt").Count > 1 Then CType(knopf("bt_abbruch"), Button).PerformClick()
                End Sub
            t.Start()
            Importieren(DialogResult.OK, datei, "1", Projekt, "ZTEST", ":KAIBS|IBS|ibs", "JNJNJN")
        End Using
        ' The DA84 default instance is dropped, as Dispose does for the main form.
        Forms.GetType().GetProperty("frm_DA84").SetValue(Forms, Nothing)

        Assert.Equal(1, meldungen.FindAll(Function(m) m = "Nichts ausgewählt").Count)
        Assert.Contains(meldungen, Function(m) m.StartsWith("Einlesen der GAEB-2000 XML-Datei ist beendet"))
    End Sub

    ' An item with a position type that the project lacks opens the type dialog; the project's
    ' type chosen there with a double-click in the row's JALRINEX cell is written to the position.
    <Fact>
    Public Sub ItemWithAnUnknownTypeTakesTheTypeChosenInTheTypeDialog()
        Dim datei = Path.Combine(Path.GetTempPath(), "zalravo_posart.x83")
        ' Adding Provis WithoutTotal after the m2 unit gives that position a type the project does
        ' not have, because the project has only kind N.
        File.WriteAllText(datei, File.ReadAllText(Path.Combine(Daten, "zalravo_lv.x83")).Replace("<QU>m2</QU>", "<QU>m2</QU><Provis>WithoutTotal</Provis>"))
        Dim gezeigt As Integer = 0
        Using t As New Timer With {.Interval = 300}
            AddHandler t.Tick,
                Sub()
                    Dim posart = Application.OpenForms.OfType(Of zalravo.frm_posart)().FirstOrDefault()
                    If posart Is Nothing OrElse Not posart.Visible Then Return
                    gezeigt += 1
                    ' A second showing of the dialog is closed so the test cannot hang; the
                    ' assertion on gezeigt then fails.
                    If gezeigt > 1 Then posart.Close() : Return
                    Dim raster = CType(posart.Controls.Find("dgv_pos_art", True)(0), DataGridView)
                    raster.CurrentCell = raster.Rows(0).Cells("JALRINEX")
                    ' OnCellDoubleClick is protected, so reflection raises the double-click a user
                    ' would make on the JALRINEX cell of row 0.
                    GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(raster, {New DataGridViewCellEventArgs(raster.CurrentCell.ColumnIndex, 0)})
                End Sub
            t.Start()
            Importieren(DialogResult.OK, datei, "1", Projekt, "ZTEST", ":KAIBS|IBS|ibs", "JNJNJN")
        End Using
        Forms.GetType().GetProperty("frm_posart").SetValue(Forms, Nothing)

        Assert.Equal(1, gezeigt)
        ' Row 2 in OZ order is the second F position, the one with unit m2, which is the changed
        ' item.
        Assert.Equal("N", CStr(Positionen().Rows(2)("POSART")))
    End Sub
End Class
