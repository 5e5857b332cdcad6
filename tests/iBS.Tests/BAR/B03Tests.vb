Imports System.Data.Odbc
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

''' <summary>
''' BAR chunk B03: the project window KABPR111 (the program's main window), its program menu and
''' the search dialogs, run as the program runs them: KABPR111 started like iBSStartSettings.Main
''' after the login, on the sample database (company 1, project B03T).
''' </summary>
Public Class B03Tests

    ''' <summary>Was iBSStartSettings.Main nach der Anmeldung setzt, bevor es KABPR111 startet.</summary>
    Friend Shared Sub Anmelden()
        Dim App As New BAR.AppVariable("INIT")
        App.dsiBS = New DataSet
        App.PROGRAMM = "LOGIN"
        App.DBIBS_DBTYP = "ORACLE"
        App.FIRMA = 1
        App.BENUTZER = "IBS"
        App.cnnStrgDBIBS = "uid=DBIBS;dsn=DBIBS;pwd=ibs"
        App.cnnStrgKAIBS = "uid=KAIBS;dsn=KAIBS;pwd=ibs"
        ' Fehlermeldung schreibt dann nur ins ADLOGBUCH, statt eine MessageBox zu zeigen.
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = True
        ' Der Programmstart (CreateTables) liest das Kundenkürzel aus GLEINSTELL, hier keines.
        GL.iBSVariable.GLDLLVar.KundenKuerzel = ""
        For Each n In {"PR", "SD", "MA", "KT", "FA", "US", "EH", "ZB", "PA", "KA", "LO", "GE", "TL", "GW", "ST", "UV"}
            Glob(n & "_FIRMA") = 1
        Next
        Dim rc As Integer
        Dim dbz As New BAR.DB_Zugriff
        dbz.GET_ADGLDaten(rc)
        Dim farben As New BAR.AppFarben("STARTSETTINGS")
    End Sub

    ''' <summary>Felder des Moduls BAR_Global (Friend).</summary>
    Friend Shared Property Glob(name As String) As Object
        Get
            Return Type.GetType("BAR.BAR_Global, BAR").GetField(name).GetValue(Nothing)
        End Get
        Set(value As Object)
            Type.GetType("BAR.BAR_Global, BAR").GetField(name).SetValue(Nothing, value)
        End Set
    End Property

    ''' <summary>Ein Steuerelement oder Feld einer Maske (die Designer-Felder sind Friend).</summary>
    Friend Shared Function Teil(obj As Object, name As String) As Object
        Const F As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        Dim p = obj.GetType().GetProperty(name, F)
        If p IsNot Nothing Then Return p.GetValue(obj)
        Return obj.GetType().GetField(name, F).GetValue(obj)
    End Function

    ''' <summary>The dialog of the innermost message loop (Mono's Application.MWFThread) is closed,
    ''' hidden or disposed while that loop has not yet returned.</summary>
    Friend Shared Function DialogZu() As Boolean
        Dim mwf As Type = GetType(Application).GetNestedType("MWFThread", Reflection.BindingFlags.NonPublic)
        Dim dialog As Form = CType(mwf.GetProperty("Context").GetValue(mwf.GetProperty("Current").GetValue(Nothing)), ApplicationContext).MainForm
        Return dialog IsNot Nothing AndAlso (dialog.IsDisposed OrElse Not dialog.Visible OrElse CBool(GetType(Form).GetField("closing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog)))
    End Function

    Friend Shared Function Abfrage(cnn As String, sql As String, ParamArray werte() As Object) As DataTable
        Dim dt As New DataTable
        Using da As New OdbcDataAdapter(sql, cnn)
            For Each w In werte
                da.SelectCommand.Parameters.AddWithValue("P", w)
            Next
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' Startet eine Maske wie das Programm (Application.Run) und führt die Schritte nacheinander
    ''' aus, jeden erst, wenn keine Meldung (ASKMESS) offen ist. Meldungen werden mit der Taste
    ''' Antwort beantwortet, MessageBoxen mit OK, und ihre Texte gesammelt; Fehler landen im ADLOGBUCH.
    ''' </summary>
    Friend Class Lauf
        Public ReadOnly Meldungen As New List(Of String)
        ''' <summary>Die Namen aller Masken, die während des Laufs offen waren.</summary>
        Public ReadOnly Masken As New HashSet(Of String)
        Public Antwort As String = "F1"
        Public Haupt As Form
        Private ReadOnly schritte As New Queue(Of Action)
        Private ReadOnly seit As Integer

        Public Sub New()
            seit = CInt(Abfrage(CnnDBIBS, "SELECT NVL(MAX(LFDNR),0) FROM ADLOGBUCH").Rows(0)(0))
        End Sub

        Public Function Dann(a As Action) As Lauf
            schritte.Enqueue(a)
            Return Me
        End Function

        Public Function Offen(name As String) As Form
            Return Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = name)
        End Function

        Public ReadOnly Property Fehler As List(Of String)
            Get
                Return Abfrage(CnnDBIBS, "SELECT LTEXT FROM ADLOGBUCH WHERE SPEZIAL_FUNKTION = 'FEHLER' AND BENUTZER = 'IBS' AND LFDNR > ?", seit).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString.Split({vbLf}, StringSplitOptions.None)(0)).ToList
            End Get
        End Property

        Public Sub Starte(programm As String)
            Anmelden()
            Dim anstoss As New Control
            anstoss.CreateControl()
            Dim t As New Timer With {.Interval = 700}
            Dim ende As Integer = 0, warten As Integer = 0, gezeigt As String = ""
            AddHandler t.Tick, Sub()
                                   Masken.UnionWith(Application.OpenForms.Cast(Of Form).Select(Function(f) f.Name))
                                   ' The screens shown now; a change since the last tick means a screen whose first Paint is still to come.
                                   Dim jetzt As String = String.Join("|", Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible).Select(Function(f) f.Name))
                                   Dim neu As Boolean = jetzt <> gezeigt
                                   gezeigt = jetzt
                                   ' Only a shown dialog waits for an answer (under Mono a disposed one can stay listed).
                                   Dim ask As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = "ASKMESS" AndAlso f.Visible)
                                   Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible)
                                   ' A MessageBox first: one shown by an answered ASKMESS (L_SETZE_VG's error) lies over it.
                                   If box IsNot Nothing Then
                                       Meldungen.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                                       box.DialogResult = DialogResult.OK
                                   ElseIf ask IsNot Nothing Then
                                       Meldungen.Add(CStr(Glob("ASKText")))
                                       ' Posted, not clicked here: Mono fires no tick while this one runs, so a
                                       ' dialog the answer opens would never be answered.
                                       Dim taste As Object = Teil(ask, Antwort)
                                       anstoss.BeginInvoke(Sub() taste.GetType().GetMethod("PerformClick").Invoke(taste, Nothing))
                                   ElseIf schritte.Count > 0 AndAlso warten < 10 AndAlso (neu OrElse New Diagnostics.StackTrace().GetFrames().Select(Function(fr) fr.GetMethod().Name).FirstOrDefault(Function(n) n = "DoEvents" OrElse n = "RunLoop") = "DoEvents" OrElse
                                          DialogZu()) Then
                                       ' A screen still at work: just shown (KAL280 ends its start in its first Paint), the tick came in its own DoEvents (KAL350's Load, the
                                       ' screen disabled, F3 hidden), or the innermost modal loop's dialog is closed
                                       ' (KABNR220 in its Load, KABLE220 disposed) while its caller stays disabled until
                                       ' that loop ends. The step waits for an idle loop, up to 10 ticks; this empty
                                       ' message lets the closed dialog's loop end.
                                       warten += 1
                                       anstoss.BeginInvoke(New Action(Sub()
                                                                      End Sub))
                                   ElseIf schritte.Count > 0 Then
                                       warten = 0
                                       anstoss.BeginInvoke(schritte.Dequeue())
                                   Else
                                       ' A screen that disposes itself while KABPR111 shows it modally
                                       ' (KABDT111, KABNR310) leaves that modal loop running under
                                       ' Mono, and KABPR111 does not close: the run then ends here, each
                                       ' tick, until Application.Run returns (a modal loop still open
                                       ' takes the first quit).
                                       ende += 1
                                       If ende = 1 Then
                                           Haupt.Close()
                                       ElseIf ende > 10 Then
                                           Application.ExitThread()
                                       End If
                                   End If
                               End Sub
            Haupt = CType(Activator.CreateInstance(Type.GetType("BAR." & programm & ", BAR")), Form)
            t.Start()
            Application.Run(Haupt)
            t.Dispose()
            ' A run ended by ExitThread leaves its screens open: disposed here, not finalized at the
            ' end of the run, where Mono's finalizers of their tool strips throw and end the runner.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                f.Dispose()
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Makes the project the user's current one (H_NUMMER, F4): the screens that work on the
    ''' current project read PROJEKT_NR, which KABPR111 reads back from KAUSER after each screen.
    ''' </summary>
    Friend Shared Sub Aktuell(l As Lauf, projekt As String)
        l.Dann(Sub() Teil(l.Haupt, "H_NUMMER").Value = projekt)
        l.Dann(Sub() CType(Teil(l.Haupt, "F4"), Control).GetType().GetMethod("PerformClick").Invoke(Teil(l.Haupt, "F4"), Nothing))
    End Sub

    Friend Const CnnDBIBS As String = "uid=DBIBS;dsn=DBIBS;pwd=ibs"
    Friend Const CnnKAIBS As String = "uid=KAIBS;dsn=KAIBS;pwd=ibs"

    ' KABPR111 start: the project filter of the user (KAVOR PROANZ, written on the first start)
    ' is read before the list, so an empty filter lists every project of the company; the global
    ' settings (KAVOR GLOBAL) are loaded without a message.
    <Fact>
    Public Sub KABPR111_Start_ListetDieProjekteDerFirma()
        Glob("DRUCKVORLAGEN") = ""
        Dim l As New Lauf
        Dim nummern As New List(Of String)
        l.Dann(Sub()
                   For Each r As UltraGridRow In CType(Teil(l.Haupt, "PRANZ"), UltraGrid).Rows
                       nummern.Add(CStr(r.Cells("NUMMER").Value).Trim)
                   Next
               End Sub)
        l.Starte("KABPR111")
        Assert.Contains("B03T", nummern)
        Assert.Empty(l.Meldungen)
        Assert.EndsWith("/db/ka_home/DRUCKVORLAGEN", CStr(Glob("DRUCKVORLAGEN")))
        Assert.Equal("PROANZ", CStr(Abfrage(CnnKAIBS, "SELECT PROGRAMM FROM KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?", "IBS", "PROANZ").Rows(0)(0)).Trim)
    End Sub

    ' The program menu opens each screen for the project made current (F4) and hands it the
    ' project through PROJEKT_AKT: the project-data screens (B04) name it in their title, and the
    ' menu reaches the screens of the other chunks as well (KABRK300 is opened from the menu by
    ' B08Tests).
    <Fact>
    Public Sub KABPR111_Programmmenue_OeffnetDieMaskenZumProjekt()
        Dim l As New Lauf
        Dim titel As New Dictionary(Of String, String)
        Aktuell(l, "B03T")
        For Each m In {"KABOZ111", "KABKD111", "KABAT111", "KABSP111", "KABXR111", "KABSB111", "KABEU111", "KABKK213", "KABAR700"}
            Dim maske As String = m
            l.Dann(Sub()
                       CType(Teil(l.Haupt, "tsm_" & maske), ToolStripMenuItem).PerformClick()
                   End Sub)
            l.Dann(Sub()
                       Dim f As Form = l.Offen(maske)
                       titel(maske) = If(f Is Nothing, Nothing, f.Text)
                       If f IsNot Nothing Then f.Close()
                   End Sub)
        Next
        l.Starte("KABPR111")
        Assert.Equal("B03T", CStr(Glob("PROJEKT_AKT")))
        Assert.DoesNotContain(Nothing, titel.Values)
        For Each m In {"KABOZ111", "KABKD111", "KABAT111", "KABSP111", "KABXR111", "KABSB111", "KABEU111"}
            Assert.Contains("B03T", titel(m))
        Next
    End Sub

    ''' <summary>Clicks a row of the project list as the mouse does: the cell becomes current, then the click.</summary>
    Friend Shared Sub Klicke(grid As UltraGrid, nummer As String)
        Dim view = grid.Controls.OfType(Of DataGridView)().Single()
        view.CurrentCell = view("NUMMER", grid.Rows.Cast(Of UltraGridRow).ToList.FindIndex(Function(r) CStr(r.Cells("NUMMER").Value).Trim = nummer))
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(view, {New DataGridViewCellEventArgs(view.CurrentCell.ColumnIndex, view.CurrentCell.RowIndex)})
    End Sub

    Private Shared Function Gespeichert() As String
        Return GL.GLModule.iBSStr(Abfrage(CnnKAIBS, "SELECT PROJEKT FROM KAUSER WHERE BENUTZER = ?", "IBS").Rows(0)(0)).Trim
    End Function

    ' F4 makes the project in H_NUMMER the user's current one: KAUSER.PROJEKT is written, the
    ' global PROJEKT_NR follows, the confirmation names the project, the project favourites
    ' (PVANZ, filled at start) are searched for it and it joins the last projects; the next start
    ' of KABPR111 shows it.
    <Fact>
    Public Sub KABPR111_F4_SetztDasAktuelleProjektDesBenutzers()
        Dim l As New Lauf
        Dim favoriten As Integer = -1
        l.Dann(Sub() favoriten = CType(Teil(l.Haupt, "PVANZ"), UltraGrid).Rows.Count)
        Aktuell(l, "B03T")
        Aktuell(l, "B0708")
        l.Starte("KABPR111")
        Assert.Equal("B0708", Gespeichert())
        Assert.Equal("B0708", CStr(Glob("PROJEKT_NR")))
        Assert.Equal(10, favoriten)
        Assert.Equal(2, l.Meldungen.Count)
        Assert.Contains("B0708", l.Meldungen(1))
        Assert.Equal("B03T · Musterprojekt B03", CType(Teil(l.Haupt, "tstb_01"), ToolStripItem).Text)
        Assert.Equal("B0708 · Musterbau Schule", CType(Teil(l.Haupt, "tstb_02"), ToolStripItem).Text)
        Dim neu As New Lauf
        Dim angezeigt As String = Nothing
        neu.Dann(Sub() angezeigt = CStr(Teil(neu.Haupt, "H_NUMMER").Value) & " " & CStr(Teil(neu.Haupt, "KUBEZ1").Value))
        neu.Starte("KABPR111")
        Assert.Equal("B0708 Musterbau Schule", angezeigt)
        Assert.Empty(neu.Meldungen)
    End Sub

    ' A click on another row of the project list (the first is the active row from the start)
    ' makes that project current (with "Enter" on, as set at first start): once per click, each
    ' stored in KAUSER.
    <Fact>
    Public Sub KABPR111_KlickAufProjekt_MachtEsAktuell()
        Dim l As New Lauf
        Dim nacheinander As New List(Of String)
        For Each nr In {"B0708", "B03T"}
            Dim nummer As String = nr
            l.Dann(Sub() Klicke(CType(Teil(l.Haupt, "PRANZ"), UltraGrid), nummer))
            l.Dann(Sub() nacheinander.Add(Gespeichert()))
        Next
        l.Starte("KABPR111")
        Assert.Equal({"B0708", "B03T"}, nacheinander)
        Assert.Equal(2, l.Meldungen.Count)
        Assert.Equal("B03T · Musterprojekt B03", CType(Teil(l.Haupt, "tscb_LPROJEKT"), ToolStripComboBox).Text)
        Assert.Empty(l.Fehler)
    End Sub

    ' One click on the first row, active from the start with no project shown, loads it before
    ' it is made current: the confirmation names it.
    <Fact>
    Public Sub KABPR111_KlickAufErstesProjekt_NenntEs()
        Dim l As New Lauf
        l.Dann(Sub() Klicke(CType(Teil(l.Haupt, "PRANZ"), UltraGrid), "B03T"))
        l.Starte("KABPR111")
        Assert.Equal("B03T", Gespeichert())
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'B03T' ist jetzt das aktuelle Projekt!"))
    End Sub

    ' F6 (Projekt +) shows the project in the list's next row, F5 (Projekt -) the one above.
    <Fact>
    Public Sub KABPR111_F6F5_BlaetternDurchDieProjekte()
        Dim l As New Lauf
        Dim gezeigt As New List(Of String), liste As New List(Of String)
        l.Dann(Sub()
                   Dim grid = CType(Teil(l.Haupt, "PRANZ"), UltraGrid)
                   liste.AddRange(grid.Rows.Cast(Of UltraGridRow).Select(Function(r) CStr(r.Cells("NUMMER").Value).Trim))
                   Klicke(grid, "B03T")
               End Sub)
        For Each t In {"F6", "F5"}
            Dim taste As String = t
            l.Dann(Sub()
                       Teil(l.Haupt, taste).PerformClick()
                       gezeigt.Add(CStr(Teil(l.Haupt, "H_NUMMER").Value))
                   End Sub)
        Next
        l.Starte("KABPR111")
        Assert.Equal({liste(liste.IndexOf("B03T") + 1), "B03T"}, gezeigt)
    End Sub

    ' QUICKY (tool bar of KABPR111): a program clicked in the menu list and dropped on a
    ' favourite slot is stored at once (KAUSERZ), the second one too.
    <Fact>
    Public Sub QUICKY_ZweiGezogeneProgramme_WerdenGespeichert()
        Dim l As New Lauf
        Dim klick = Sub(grid As UltraGrid, text As String)
                        Dim v = grid.Controls.OfType(Of DataGridView)().Single()
                        v.CurrentCell = v.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)).First(Function(c) CStr(c.Value) = text)
                        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(v, {New DataGridViewCellEventArgs(v.CurrentCell.ColumnIndex, v.CurrentCell.RowIndex)})
                    End Sub
        Dim ziehe = Sub(programm As String, platz As Integer)
                        Dim q = l.Offen("QUICKY")
                        klick(CType(Teil(q, "PMANZ"), UltraGrid), programm)
                        Dim pf = CType(Teil(q, "PFANZ"), UltraGrid)
                        Dim r = pf.Controls.OfType(Of DataGridView)().Single().GetRowDisplayRectangle(platz, False)
                        Dim p = pf.PointToScreen(New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))
                        GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(pf, {New DragEventArgs(New DataObject("x"), 0, p.X, p.Y, DragDropEffects.Move, DragDropEffects.Move)})
                    End Sub
        l.Dann(Sub() CType(Teil(l.Haupt, "tsb_QUICKY"), ToolStripItem).PerformClick())
        l.Dann(Sub() klick(CType(Teil(l.Offen("QUICKY"), "PMANZ"), UltraGrid), "Stammdaten"))
        l.Dann(Sub() ziehe("002 Adressen", 0))
        l.Dann(Sub() ziehe("003 Mengeneinheiten", 1))
        l.Dann(Sub() l.Offen("QUICKY").Close())
        l.Starte("KABPR111")
        Dim daten = CStr(Abfrage(CnnKAIBS, "SELECT DATEN FROM KAUSERZ WHERE BENUTZER = ?", "IBS").Rows(0)(0))
        Assert.Equal({"GLADRESSEN", "GLME"}, {GL.UFModule.GetItemID(daten, "PROG_N01"), GL.UFModule.GetItemID(daten, "PROG_N02")})
        Assert.Empty(l.Fehler)
    End Sub

    ''' <summary>Types a number into Kennung and presses Enter, as the user does.</summary>
    Friend Shared Sub Kennung(l As Lauf, nummer As String)
        Dim feld = CType(Teil(l.Haupt, "H_NUMMER"), Control)
        Teil(l.Haupt, "H_NUMMER").Value = nummer
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(feld, {New KeyEventArgs(Keys.Enter)})
    End Sub

    ' A number that no project has, typed into Kennung with Enter and answered "Ja (Vorlageprojekt
    ' = '0')", makes a new project with the company's cost types (KASKOA) and position types
    ' (KASPOA), and keeps the Bezeichnungen typed in (F8); answered with the template project
    ' named under Funktionen > Vorlagenprojekte, with that project's cost types, their comments
    ' (KABKOE) and position types. Only the questions show, no error.
    <Fact>
    Public Sub KABPR111_NeuesProjekt_BekommtDieKostenUndPositionsartenDerVorlage()
        Using cnn As New OdbcConnection(CnnKAIBS)
            cnn.Open()
            ' As on the sample: no project shown at start (the F4 tests leave a current one).
            For Each befehl As String In {"UPDATE KAUSER SET PROJEKT = '0' WHERE BENUTZER = 'IBS'", "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = '0'", "DELETE FROM KABKOE WHERE FIRMA = 1", "INSERT INTO KABKOE (FIRMA, PROJEKT, GRUPPE, NUMMER, BEBU_ZUF, KOMMENTAR) VALUES (1, 'B0708', 'A', '1', 1, 'Tariflohn')"}
                Using cmd As New OdbcCommand(befehl, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Dim l As New Lauf
        l.Dann(Sub()
                   l.Antwort = "F2"
                   CType(Teil(l.Haupt, "tst_VOR1"), ToolStripTextBox).Text = "B0708 Musterbau"
                   Kennung(l, "B03N1")
               End Sub)
        l.Dann(Sub()
                   l.Antwort = "F1"
                   Kennung(l, "B03N0")
               End Sub)
        ' Bezeichnung 1 (showing "????") and 2 typed in, kept by F8.
        For Each feld In {"KUBEZ1", "KUBEZ2"}
            Dim f As String = feld
            l.Dann(Sub()
                       CType(Teil(l.Haupt, f), Control).Focus()
                       Teil(l.Haupt, f).Value = "Halle " & f
                   End Sub)
        Next
        l.Dann(Sub() Teil(l.Haupt, "F8").PerformClick())
        l.Starte("KABPR111")
        Dim zeilen = Function(sql As String, projekt As String) String.Join(",", Abfrage(CnnKAIBS, sql, projekt).Rows.Cast(Of DataRow).Select(Function(r) String.Join("/", r.ItemArray.Select(Function(x) CStr(x).Trim))))
        Assert.Equal("Halle KUBEZ1/Halle KUBEZ2", zeilen("SELECT KUBEZ1, KUBEZ2 FROM KABPRO WHERE FIRMA = 1 AND NUMMER = ?", "B03N0"))
        Assert.Equal("1/Lohn,2/Material,3/Geräte", zeilen("SELECT NUMMER, BEZ FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = ? ORDER BY NUMMER", "B03N0"))
        Assert.Equal("1/Normalposition,2/Bedarfsposition", zeilen("SELECT NUMMER, BEZEICHNUNG FROM KABPOA WHERE FIRMA = 1 AND PROJEKT = ? ORDER BY NUMMER", "B03N0"))
        Assert.Equal("1/Lohn,2/Material,3/Geräte,4/Nachunternehmer", zeilen("SELECT NUMMER, BEZ FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = ? ORDER BY NUMMER", "B03N1"))
        Assert.Equal("1/Tariflohn", zeilen("SELECT NUMMER, KOMMENTAR FROM KABKOE WHERE FIRMA = 1 AND PROJEKT = ?", "B03N1"))
        Assert.Equal(zeilen("SELECT NUMMER, BEZEICHNUNG FROM KABPOA WHERE FIRMA = 1 AND PROJEKT = ? ORDER BY NUMMER", "B0708"), zeilen("SELECT NUMMER, BEZEICHNUNG FROM KABPOA WHERE FIRMA = 1 AND PROJEKT = ? ORDER BY NUMMER", "B03N1"))
        Assert.All(l.Meldungen, Sub(m) Assert.Matches("neu anlegen\?|Vorlageprojekt '0' ist neu angelegt", m))
        Assert.Empty(l.Fehler)
    End Sub

    ' A new project saved with F8 without a submission date keeps it empty (NULL): the screen
    ' reads the missing date as 01.01.0001, which it shows as empty.
    <Fact>
    Public Sub KABPR111_NeuesProjektOhneSubmission_BleibtOhneDatum()
        Abfrage(CnnKAIBS, "UPDATE KAUSER SET PROJEKT = '0' WHERE BENUTZER = ?", "IBS")
        Dim l As New Lauf
        l.Dann(Sub() Kennung(l, "B03S"))
        l.Dann(Sub() Teil(l.Haupt, "F8").PerformClick())
        l.Starte("KABPR111")
        Assert.IsType(Of DBNull)(Abfrage(CnnKAIBS, "SELECT SUBMISSION FROM KABPRO WHERE FIRMA = 1 AND NUMMER = ?", "B03S").Rows(0)(0))
    End Sub

    ' A submission date typed into the empty field of a new project is taken as typed and stored with F8.
    <Fact>
    Public Sub KABPR111_SubmissionInsLeereFeldGetippt_WirdGespeichert()
        Abfrage(CnnKAIBS, "UPDATE KAUSER SET PROJEKT = '0' WHERE BENUTZER = ?", "IBS")
        Dim l As New Lauf
        l.Dann(Sub() Kennung(l, "B03D"))
        l.Dann(Sub()
                   CType(Teil(l.Haupt, "SUBMISSION"), Control).Focus()
                   ScreenControlsTests.Schreibe(l.Haupt, "15.01.2027")
               End Sub)
        l.Dann(Sub() Teil(l.Haupt, "F8").PerformClick())
        l.Starte("KABPR111")
        Assert.Equal(#1/15/2027#, CDate(Abfrage(CnnKAIBS, "SELECT SUBMISSION FROM KABPRO WHERE FIRMA = 1 AND NUMMER = ?", "B03D").Rows(0)(0)))
    End Sub

    ' A partner link of KABPR111's "?" menu hands the web address to the machine's opener
    ' (xdg-open, which hands it to $BROWSER, here a script that writes down what it was given), and KABPR111 stays.
    <Fact>
    Public Sub KABPR111_Partnerlink_GehtAnDenOeffner()
        Dim ordner = IO.Path.Combine(IO.Path.GetTempPath(), "b03open")
        IO.Directory.CreateDirectory(ordner)
        Dim geoeffnet = IO.Path.Combine(ordner, "geoeffnet")
        IO.File.Delete(geoeffnet)
        Dim oeffner = IO.Path.Combine(ordner, "browser")
        IO.File.WriteAllText(oeffner, "#!/bin/sh" & vbLf & "echo ""$@"" > " & geoeffnet & vbLf)
        Process.Start("chmod", "+x " & oeffner).WaitForExit()
        Dim pfad = Environment.GetEnvironmentVariable("BROWSER")
        Environment.SetEnvironmentVariable("BROWSER", oeffner)
        Dim offen As Boolean
        Try
            Dim l As New Lauf
            l.Dann(Sub() CType(Teil(l.Haupt, "tsm_I_Valnolio"), ToolStripMenuItem).PerformClick())
            l.Dann(Sub() offen = l.Offen("KABPR111") IsNot Nothing)
            l.Starte("KABPR111")
        Finally
            Environment.SetEnvironmentVariable("BROWSER", pfad)
        End Try
        Dim bis = Now.AddSeconds(10)
        Do Until IO.File.Exists(geoeffnet) OrElse Now > bis
            Threading.Thread.Sleep(200)
        Loop
        Assert.True(offen)
        Assert.Equal("http://www.softwarehaus.example/", IO.File.ReadAllText(geoeffnet).Trim)
    End Sub

    ' Funktionen > Projekt anlegen, on a project shown, numbers the new project after the company's pattern (the sample's
    ' P26-000 gives P26-001), creates it on "Ja" and keeps its number as the next pattern.
    <Fact>
    Public Sub KABPR111_ProjektAnlegen_NummeriertNachDemMuster()
        ' As on the sample: no current project (the F4 tests leave one) and no template project "0"
        ' (the new-project test makes one).
        Abfrage(CnnKAIBS, "UPDATE KAUSER SET PROJEKT = '0' WHERE BENUTZER = ?", "IBS")
        Abfrage(CnnKAIBS, "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = ?", "0")
        Dim l As New Lauf
        l.Dann(Sub() Klicke(CType(Teil(l.Haupt, "PRANZ"), UltraGrid), "B0708"))
        l.Dann(Sub() CType(Teil(l.Haupt, "tsm_ANLAGE"), ToolStripMenuItem).PerformClick())
        l.Starte("KABPR111")
        Assert.Equal(1, Abfrage(CnnKAIBS, "SELECT NUMMER FROM KABPRO WHERE FIRMA = 1 AND NUMMER = ?", "P26-001").Rows.Count)
        Assert.Equal("Projektkennung=P26-001", CStr(Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = '001' AND BENUTZER = 'PROJEKT'").Rows(0)(0)).TrimEnd(Chr(27)))
        Assert.Empty(l.Fehler)
    End Sub

    ' KABAN111 (Headdaten), opened from the menu on the current project with RTF editing off (the
    ' sample's setting), says so and closes; opened again, it says so again.
    <Fact>
    Public Sub KABAN111_OhneRTF_MeldetSichBeiJedemAufruf()
        Dim l As New Lauf
        Aktuell(l, "B03T")
        For i = 1 To 2
            l.Dann(Sub() CType(Teil(l.Haupt, "tsm_KABAN111"), ToolStripMenuItem).PerformClick())
        Next
        l.Starte("KABPR111")
        Assert.Equal(2, l.Meldungen.Where(Function(m) m.Contains("RTF Bearbeitung deaktiviert")).Count)
        Assert.Empty(l.Fehler)
    End Sub

    ' PRSUCH (search projects), opened with the toolbar button: it lists the company's projects,
    ' a double-click takes the row's number, and KABPR111 shows that project.
    <Fact>
    Public Sub PRSUCH_Doppelklick_UebernimmtDasProjektInKABPR111()
        Dim l As New Lauf
        Dim zeilen As Integer = -1
        l.Dann(Sub() CType(Teil(l.Haupt, "tsb_PRSUCH"), ToolStripItem).PerformClick())
        l.Dann(Sub()
                   Dim grid = CType(Teil(l.Offen("PRSUCH"), "PRANZ"), UltraGrid)
                   zeilen = grid.Rows.Count
                   grid.ActiveRow = grid.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("NUMMER").Value).Trim = "B03T")
                   GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {EventArgs.Empty})
               End Sub)
        Dim nochOffen As Boolean = True
        l.Dann(Sub() nochOffen = l.Offen("PRSUCH") IsNot Nothing)
        l.Starte("KABPR111")
        Assert.False(nochOffen)
        Assert.True(zeilen >= 1)
        Assert.Equal("B03T", CStr(Glob("PROJEKT_NR")))
        Assert.Equal("B03T", CStr(Teil(l.Haupt, "H_NUMMER").Value).Trim)
    End Sub

    ' PRSUCH from the main menu's tool bar (iBSMENU shows it as a dialog): a double-click makes
    ' the project the user's current one, and the menu stays open and usable.
    <Fact>
    Public Sub PRSUCH_Doppelklick_LaesstDasHauptmenueOffen()
        Const F As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Instance
        Dim l As New Lauf
        Dim menu As Form = Nothing, offen As Boolean, fehler As String = ""
        l.Dann(Sub()
                   menu = CType(GetType(StartTests).GetMethod("Hauptmenue", F).Invoke(Nothing, {"STANDARD"}), Form)
                   menu.Show()
               End Sub)
        l.Dann(Sub() CType(Teil(menu, "tsb_PRSUCH"), ToolStripItem).PerformClick())
        l.Dann(Sub()
                   Dim grid = CType(Teil(l.Offen("PRSUCH"), "PRANZ"), UltraGrid)
                   grid.ActiveRow = grid.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("NUMMER").Value).Trim = "B0708")
                   ' Double-clicked in the grid's view, where the mouse's double-click arrives (Mono
                   ' ends the program on an exception there, Application.OnThreadException).
                   Try
                       GetType(Control).GetMethod("OnDoubleClick", F).Invoke(GetType(UltraGridBase).GetField("View", F).GetValue(grid), {EventArgs.Empty})
                   Catch ex As Reflection.TargetInvocationException
                       fehler = ex.InnerException.Message
                   End Try
               End Sub)
        ' One tick for the dialog's loop to end and the menu to take the project.
        l.Dann(Sub() Application.DoEvents())
        l.Dann(Sub()
                   offen = Not menu.IsDisposed AndAlso menu.Visible AndAlso menu.Enabled
                   If Not menu.IsDisposed Then menu.Close()
               End Sub)
        l.Starte("KABPR111")
        ' The session's menu (AppVariable.MENU, shared) goes with it: the next screens report to none.
        Dim app As New BAR.AppVariable
        app.MENU = Nothing
        Assert.Equal("", fehler)
        Assert.True(offen)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'B0708' ist jetzt das aktuelle Projekt!"))
        Assert.Equal("B0708", CStr(Abfrage(CnnKAIBS, "SELECT PROJEKT FROM KAUSER WHERE BENUTZER = 'IBS'").Rows(0)(0)).Trim)
    End Sub

    ' PRSUCH's column menu: the planner column follows its own item, not the client's; with the
    ' client off (the short column list, no planner column) the list still comes up.
    <Fact>
    Public Sub PRSUCH_Planerspalte_FolgtIhremMenuepunkt()
        Dim l As New Lauf
        Dim versteckt As Boolean = False, sichtbar As Boolean = False
        Dim menue = Function(name As String) CType(Teil(l.Offen("PRSUCH"), name), ToolStripMenuItem)
        l.Dann(Sub() CType(Teil(l.Haupt, "tsb_PRSUCH"), ToolStripItem).PerformClick())
        l.Dann(Sub()
                   menue("tsm_PLANER").Checked = False
                   menue("tsm_BAUHERR").Checked = False
                   menue("tsm_BAUHERR").Checked = True
                   versteckt = CType(Teil(l.Offen("PRSUCH"), "PRANZ"), UltraGrid).DisplayLayout.Bands(0).Columns("PLANER").Hidden
                   menue("tsm_PLANER").Checked = True
                   menue("tsm_BAUHERR").Checked = False
                   sichtbar = CType(Teil(l.Offen("PRSUCH"), "PRANZ"), Control).Visible
               End Sub)
        l.Dann(Sub() l.Offen("PRSUCH").Close())
        l.Starte("KABPR111")
        Assert.True(versteckt)
        Assert.True(sichtbar)
        Assert.Empty(l.Fehler)
    End Sub

    ' QUICKY's project search (PRSUCH) closed without a choice leaves the current project as it is.
    <Fact>
    Public Sub QUICKY_ProjektsucheOhneWahl_BehaeltDasProjekt()
        Dim l As New Lauf
        Dim vorher As String = Nothing, nachher As String = Nothing
        l.Dann(Sub() CType(Teil(l.Haupt, "tsb_QUICKY"), ToolStripItem).PerformClick())
        l.Dann(Sub()
                   vorher = CStr(Glob("PROJEKT_NR"))
                   CType(Teil(l.Offen("QUICKY"), "tsb_PRSUCH"), ToolStripItem).PerformClick()
               End Sub)
        l.Dann(Sub() l.Offen("PRSUCH").Close())
        l.Dann(Sub() nachher = CStr(Glob("PROJEKT_NR")))
        l.Dann(Sub() l.Offen("QUICKY").Close())
        l.Starte("KABPR111")
        Assert.Equal(vorher, nachher)
    End Sub

    ' KABPO113 (positions), opened from the menu for the project, offers the project's own
    ' position types (KABPOA) for a new position, numbered and with their short code.
    <Fact>
    Public Sub KABPO113_ZeigtDiePositionsartenDesProjekts()
        Dim l As New Lauf
        Dim arten As New List(Of String)
        Aktuell(l, "B03T")
        l.Dann(Sub() CType(Teil(l.Haupt, "tsm_KABPO113"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABPO113")
                   arten.AddRange(CType(Teil(f, "DD_PAneu"), ComboBox).Items.Cast(Of String))
                   f.Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal({"001 · Normalposition (N)", "002 · Eventualposition (E) (***NEP)"}, arten.Take(2))
        Assert.Empty(l.Fehler)
    End Sub

    ' KABPR111 shows a project that has no settings row yet (KABPRZ): L_ANZ_PRO writes one with
    ' its two rounding and price-list switches off, through the screen's own builder.
    <Fact>
    Public Sub KABPR111_ProjektOhneEinstellungen_BekommtSeinenEinstellungssatz()
        Using cnn As New OdbcConnection(CnnKAIBS)
            cnn.Open()
            For Each befehl As String In {"DELETE FROM KABPRZ WHERE FIRMA = 1 AND PROJEKT = 'B03Z'", "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B03Z'",
                                          "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, USTNR) VALUES (1, 'B03Z', 'Ohne Einstellungen', 1)"}
                Using cmd As New OdbcCommand(befehl, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Dim l As New Lauf
        l.Dann(Sub() Teil(l.Haupt, "H_NUMMER").Value = "B03Z")
        l.Dann(Sub() CType(Teil(l.Haupt, "F4"), Control).GetType().GetMethod("PerformClick").Invoke(Teil(l.Haupt, "F4"), Nothing))
        l.Starte("KABPR111")
        Dim dt = Abfrage(CnnKAIBS, "SELECT DATEN FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?", 1, "B03Z")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal({"F", "F"}, {GL.UFModule.GetItemID(CStr(dt.Rows(0)(0)), "NK2_RUND"), GL.UFModule.GetItemID(CStr(dt.Rows(0)(0)), "BGLA")})
        Assert.Empty(l.Fehler)
    End Sub

    ' POSUCH (search positions), opened with KABPR111's toolbar button for the project in
    ' H_NUMMER, lists the project's positions under their total; a word typed into the search box
    ' narrows the list to the positions whose texts hold it.
    <Fact>
    Public Sub POSUCH_Suchwort_FiltertDiePositionenDesProjekts()
        Using cnn As New OdbcConnection(CnnKAIBS)
            cnn.Open()
            For Each befehl As String In {"DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B03T'",
                                          "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, DIM, POSART, LV_MENGE, EP_KAL) VALUES (1, 'B03T', '   :   :   :   :  1:      10:   ', 'F', 'Mauerwerk KS 24', 'm2', '1', 100, 80)",
                                          "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, DIM, POSART, LV_MENGE, EP_KAL) VALUES (1, 'B03T', '   :   :   :   :  1:      20:   ', 'F', 'Beton C25/30', 'm3', '1', 40, 120)"}
                Using cmd As New OdbcCommand(befehl, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Dim l As New Lauf
        Dim alle As New List(Of String)
        Dim gefunden As New List(Of String)
        l.Dann(Sub() Teil(l.Haupt, "H_NUMMER").Value = "B03T")
        l.Dann(Sub() CType(Teil(l.Haupt, "tsb_POSUCH"), ToolStripItem).PerformClick())
        l.Dann(Sub()
                   Dim f = l.Offen("POSUCH")
                   Dim grid = CType(Teil(f, "OZANZ"), UltraGrid)
                   For Each r As UltraGridRow In grid.Rows
                       alle.Add(CStr(r.Cells("KURZ").Value).Trim & "/" & CDec(r.Cells("GPLV").Value).ToString("0.00"))
                   Next
                   Teil(f, "SUEIN").Value = "beton"
                   For Each r As UltraGridRow In grid.Rows
                       gefunden.Add(CStr(r.Cells("KURZ").Value).Trim)
                   Next
                   f.Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal({"Beton C25/30"}, gefunden)
        Assert.Equal({"Mauerwerk KS 24/8000,00", "Beton C25/30/4800,00", "***Gesamtsumme [Ohne Nachlässe!]:/12800,00"}, alle)
    End Sub

    ' The follow-up program 604 (Tagesabschluss), chosen as KABPR111's next program (L_FOLGE),
    ' opens KAL604 (not 603) and makes it the last print program.
    <Fact>
    Public Sub KABPR111_Folgeprogramm604_OeffnetKAL604()
        Dim l As New Lauf
        l.Dann(Sub() Teil(l.Haupt, "H_NUMMER").Value = "B03T")
        l.Dann(Sub() l.Haupt.GetType().GetMethod("L_FOLGE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(l.Haupt, {"604"}))
        l.Dann(Sub()
                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Name.StartsWith("KAL60")).ToList
                       f.Close()
                   Next
               End Sub)
        l.Starte("KABPR111")
        Assert.Contains("KAL604", l.Masken)
        Assert.DoesNotContain("KAL603", l.Masken)
        Assert.Equal("KAL604", CStr(Teil(l.Haupt, "LetztesDruckProgramm")))
    End Sub

    ' KABKA215 (cost reconciliation), opened from the menu (113 > Kostenabgleich von Positionen)
    ' for the current project as target: Enter on a project of its list answered "Quellprojekt"
    ' lists that project's costed positions beside the target's uncosted ones, each grid showing
    ' its rows where the window shows it, Space links the active source position to the active
    ' target position, and the key labelled F8 replaces the target's partial services and cost
    ' items with copies of the source's and writes the protocol naming each project with its own
    ' name.
    <Fact>
    Public Sub KABKA215_F8_UebernimmtDieKostenDerQuellposition()
        Const OZ As String = "   :   :   :   :  1:      10:   "
        Using cnn As New OdbcConnection(CnnKAIBS)
            cnn.Open()
            For Each befehl As String In {"DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER IN ('B03A', 'B03B')", "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT IN ('B03A', 'B03B')",
                                          "DELETE FROM KABTL WHERE FIRMA = 1 AND PROJEKT IN ('B03A', 'B03B')", "DELETE FROM KABEKT WHERE FIRMA = 1 AND PROJEKT IN ('B03A', 'B03B')",
                                          "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, USTNR) VALUES (1, 'B03A', 'Kalkuliertes Projekt', 1)",
                                          "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, USTNR) VALUES (1, 'B03B', 'Neues Projekt', 1)",
                                          "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, DIM, POSART, LV_MENGE, EP_KAL) VALUES (1, 'B03A', '" & OZ & "', 'F', 'Mauerwerk KS 24', 'm2', '1', 100, 80)",
                                          "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, DIM, POSART, LV_MENGE, EP_KAL) VALUES (1, 'B03B', '" & OZ & "', 'F', 'Mauerwerk KS 24', 'm2', '1', 50, 0)",
                                          "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, ME, RAF, FAK, LEI, KOS, STD) VALUES (1, 'B03A', '" & OZ & "', 1, 'Mauern', 'm2', '0,5*2', 1, 1, 60, 0.8)",
                                          "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, ME, FAK, LEI, KOS, STD) VALUES (1, 'B03A', '" & OZ & "', 2, 'Steine', 'm2', 1, 1, 20, 0)",
                                          "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, BEZ, ME, FAK, LEI, KOS, STD) VALUES (1, 'B03A', '" & OZ & "', 2, 1, '2', 'KS-Stein', 'St', 1, 1, 20, 0)",
                                          "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, ME, FAK, LEI, KOS, STD) VALUES (1, 'B03B', '" & OZ & "', 9, 'Alt', 'm2', 1, 1, 1, 0)",
                                          "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B03B'",
                                          "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS) VALUES (1, 'B03B', 'A', '2', 'Stoffe', 'Stoffe', 'M', 'S', 'F')"}
                Using cmd As New OdbcCommand(befehl, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B03KA215")
        IO.Directory.CreateDirectory(tmp)
        Dim protokoll As String = IO.Path.Combine(tmp, "Protokoll_Kostenabgleich_IBS.txt")
        IO.File.Delete(protokoll)
        Dim l As New Lauf
        Dim ka = Function() l.Offen("KABKA215")
        Dim grid = Function(name As String) CType(Teil(ka(), name), UltraGrid)
        Aktuell(l, "B03B")
        l.Dann(Sub()
                   Glob("TMPDIR") = tmp
                   CType(Teil(l.Haupt, "tsm_KABKA215"), ToolStripMenuItem).PerformClick()
               End Sub)
        Dim taste = Sub(g As UltraGrid, k As Keys) GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New KeyEventArgs(k)})
        l.Dann(Sub()
                   grid("PRANZ").ActiveRow = grid("PRANZ").Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("NUMMER").Value).Trim = "B03A")
                   taste(grid("PRANZ"), Keys.Enter)
               End Sub)
        Dim quelle As String() = Nothing, ziel As String() = Nothing, gezeigt As String() = Nothing
        l.Dann(Sub()
                   ' The grid whose first row the window shows at that row's place (what lies on top there).
                   gezeigt = {"PRANZ", "QPANZ", "ZPANZ"}.Where(Function(n) ObenBei(ka(), grid(n), 0)).ToArray
                   grid("QPANZ").ActiveRow = grid("QPANZ").Rows(0)
                   grid("ZPANZ").ActiveRow = grid("ZPANZ").Rows(0)
                   taste(grid("QPANZ"), Keys.Space)
                   quelle = grid("QPANZ").Rows.Cast(Of UltraGridRow).Select(Function(r) CStr(r.Cells("DROZ").Value) & " " & CStr(r.Cells("KURZ").Value)).ToArray
                   ziel = grid("ZPANZ").Rows.Cast(Of UltraGridRow).Select(Function(r) CStr(r.Cells("KURZ").Value) & " " & CStr(r.Cells("QDOZ").Value)).ToArray
               End Sub)
        ' F8 shows the protocol in Notepad (the stand-in) and opens KABZG220 on the target's cost types.
        l.Dann(Sub()
                   Dim f8 As Object = AlleTeile(ka()).First(Function(c) TypeOf c Is Button AndAlso c.Text.StartsWith("F8:"))
                   f8.GetType().GetMethod("PerformClick").Invoke(f8, Nothing)
               End Sub)
        Dim zeilen As String() = Nothing
        l.Dann(Sub()
                   ' Read before KABPR111 closes: its end deletes the user's files in TMPDIR.
                   zeilen = IO.File.ReadAllLines(protokoll)
                   l.Offen("KABZG220").Close()
               End Sub)
        l.Dann(Sub() ka().Close())
        l.Starte("KABPR111")
        Assert.Equal({"PRANZ", "QPANZ", "ZPANZ"}, gezeigt)
        Assert.Equal({"10 Mauerwerk KS 24"}, quelle)
        Assert.Equal({"Mauerwerk KS 24 <--10"}, ziel)
        Dim tl = Abfrage(CnnKAIBS, "SELECT NR, BEZ, RAF, KOS FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR", 1, "B03B", OZ)
        Assert.Equal({"1 Mauern 0,5*2 60", "2 Steine  20"}, tl.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & " " & CStr(If(r(1), "")).Trim & " " & If(r(2) Is DBNull.Value, "", CStr(r(2))) & " " & CDec(r(3)).ToString("0")))
        Assert.Equal("KS-Stein", CStr(Abfrage(CnnKAIBS, "SELECT BEZ FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = 2", 1, "B03B", OZ).Rows(0)(0)).Trim)
        Assert.Equal("Quellprojekt: B03A · Kalkuliertes Projekt", zeilen(1))
        Assert.Equal("Zielprojekt : B03B · Neues Projekt", zeilen(2))
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'1' Positionen abgeglichen"))
    End Sub

    ' KABKA215's F8 on a source partial service whose formula starts with a comma: the copy gets
    ' the formula with its leading zero, and the source project keeps its own formula.
    <Fact>
    Public Sub KABKA215_F8_ErgaenztDieFormelNurInDerKopie()
        Const OZ As String = "   :   :   :   :  1:      10:   "
        For Each befehl As String In {"DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT IN ('B03A', 'B03B')", "DELETE FROM KABTL WHERE FIRMA = 1 AND PROJEKT IN ('B03A', 'B03B')",
                                      "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER IN ('B03A', 'B03B')", "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, USTNR) VALUES (1, 'B03A', 'Quelle', 1)",
                                      "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, USTNR) VALUES (1, 'B03B', 'Ziel', 1)",
                                      "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, DIM, POSART, LV_MENGE, EP_KAL) VALUES (1, 'B03A', '" & OZ & "', 'F', 'Mauerwerk', 'm2', '1', 100, 80)",
                                      "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, DIM, POSART, LV_MENGE, EP_KAL) VALUES (1, 'B03B', '" & OZ & "', 'F', 'Mauerwerk', 'm2', '1', 50, 0)",
                                      "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, ME, RAF, FAK, LEI, KOS, STD) VALUES (1, 'B03A', '" & OZ & "', 1, 'Mauern', 'm2', ',5*2', 1, 1, 60, 0.8)"}
            Abfrage(CnnKAIBS, befehl)
        Next
        Dim l As New Lauf
        Dim ka = Function() l.Offen("KABKA215")
        Dim grid = Function(name As String) CType(Teil(ka(), name), UltraGrid)
        Dim taste = Sub(g As UltraGrid, k As Keys) GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New KeyEventArgs(k)})
        Aktuell(l, "B03B")
        l.Dann(Sub() CType(Teil(l.Haupt, "tsm_KABKA215"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   grid("PRANZ").ActiveRow = grid("PRANZ").Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("NUMMER").Value).Trim = "B03A")
                   taste(grid("PRANZ"), Keys.Enter)
               End Sub)
        l.Dann(Sub()
                   grid("QPANZ").ActiveRow = grid("QPANZ").Rows(0)
                   grid("ZPANZ").ActiveRow = grid("ZPANZ").Rows(0)
                   taste(grid("QPANZ"), Keys.Space)
                   Dim f8 As Object = AlleTeile(ka()).First(Function(c) TypeOf c Is Button AndAlso c.Text.StartsWith("F8:"))
                   f8.GetType().GetMethod("PerformClick").Invoke(f8, Nothing)
               End Sub)
        l.Dann(Sub()
                   If l.Offen("KABZG220") IsNot Nothing Then l.Offen("KABZG220").Close()
               End Sub)
        l.Dann(Sub() ka().Close())
        l.Starte("KABPR111")
        Dim raf = Abfrage(CnnKAIBS, "SELECT PROJEKT, RAF FROM KABTL WHERE FIRMA = 1 AND PROJEKT IN ('B03A', 'B03B') ORDER BY PROJEKT").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & " " & CStr(r(1)).Split("="c)(0))
        Assert.Equal({"B03A ,5*2", "B03B 0,5*2"}, raf)
    End Sub

    ''' <summary>The controls of a window with those they hold.</summary>
    Friend Shared Function AlleTeile(ctl As Control) As IEnumerable(Of Control)
        Return ctl.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AlleTeile(c)))
    End Function

    ''' <summary>
    ''' Whether the window shows the grid's row at its place: the part of the window that lies on top
    ''' at the middle of the row's first cell (where a click lands) is the grid.
    ''' </summary>
    Friend Shared Function ObenBei(fenster As Form, grid As UltraGrid, zeile As Integer) As Boolean
        Dim view = grid.Controls.OfType(Of DataGridView)().Single()
        Dim feld As Drawing.Rectangle = view.GetCellDisplayRectangle(view.FirstDisplayedScrollingColumnIndex, zeile, False)
        If feld.IsEmpty Then Return False
        Dim punkt = view.PointToScreen(New Drawing.Point(feld.X + feld.Width \ 2, feld.Y + feld.Height \ 2))
        Dim ctl As Control = fenster
        Do
            Dim kind As Control = ctl.GetChildAtPoint(ctl.PointToClient(punkt), GetChildAtPointSkip.Invisible)
            If kind Is Nothing Then Exit Do
            ctl = kind
        Loop
        Return ctl Is view OrElse view.Contains(ctl)
    End Function

    ' POSUCH's search in all projects (tsm_U, a word and Enter, answered "OK und Anzeigen") lists
    ' every position and stage of the company whose text holds the word, one line each with its
    ' project, the position with quantity and unit and the text cut to 40 characters, into
    ' TMPDIR\Suchen_Positionen_<user>.txt, which it then opens in notepad.
    <Fact>
    Public Sub POSUCH_SucheInAllenProjekten_SchreibtDieTrefferliste()
        Const Lang As String = "Sichtbeton B03WORT in Wandschalung, glatt, Klasse SB3"
        Using cnn As New OdbcConnection(CnnKAIBS)
            cnn.Open()
            For Each befehl As String In {"DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT IN ('B03T', 'B03A')",
                                          "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, DIM, POSART, LV_MENGE, EP_KAL) VALUES (1, 'B03T', '   :   :   :   :  1:      10:   ', 'F', '" & Lang & "', 'm3', '1', 12.5, 300)",
                                          "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT) VALUES (1, 'B03A', '   :   :   :   :  2:        :   ', 'T', 'Rohbau b03wort')",
                                          "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, DIM, POSART, LV_MENGE, EP_KAL) VALUES (1, 'B03T', '   :   :   :   :  1:      20:   ', 'F', 'Mauerwerk', 'm2', '1', 1, 1)"}
                Using cmd As New OdbcCommand(befehl, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B03POSUCH")
        IO.Directory.CreateDirectory(tmp)
        Dim datei As String = IO.Path.Combine(tmp, "Suchen_Positionen_IBS.txt")
        IO.File.Delete(datei)
        Dim l As New Lauf
        Dim zeilen As String() = Nothing
        l.Dann(Sub()
                   Glob("TMPDIR") = tmp
                   Teil(l.Haupt, "H_NUMMER").Value = "B03T"
               End Sub)
        l.Dann(Sub() CType(Teil(l.Haupt, "tsb_POSUCH"), ToolStripItem).PerformClick())
        ' Enter ends in showing the list in Notepad (the stand-in).
        l.Dann(Sub()
                   Dim f = l.Offen("POSUCH")
                   CType(Teil(f, "tsm_U"), ToolStripMenuItem).PerformClick()
                   Dim feld = CType(Teil(f, "UEBERALL"), Control)
                   Teil(f, "UEBERALL").Value = "B03wort"
                   GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(feld, {New KeyEventArgs(Keys.Enter)})
               End Sub)
        l.Dann(Sub()
                   ' Read before KABPR111 closes: its end deletes the user's files in TMPDIR.
                   zeilen = IO.File.ReadAllLines(datei)
                   l.Offen("POSUCH").Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.StartsWith("Suchen in allen Projekten nach: 'B03wort' am: ", zeilen(0))
        Dim treffer = zeilen.Skip(2).Take(2).OrderBy(Function(z) z).ToList
        Assert.Matches("^Projekt: 'B03A' -->Los/Titel: '.*' Rohbau b03wort$", treffer(0))
        Assert.Matches("^Projekt: 'B03T' -->Position: '.*' 12,500 m3 " & Lang.Substring(0, 40) & "$", treffer(1))
        Assert.Equal("Anzahl Treffer: '2'", zeilen.Last)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("wurde in '2' Position(en) gefunden!"))
    End Sub

    ' POSUCH's "remove the highest stage" (tsm_STWEG) on all rows, marked, of the current project
    ' (F4) with two level-2 headings renumbers the positions without that level and deletes both
    ' headings, not only the first.
    <Fact>
    Public Sub POSUCH_StufeEntfernen_LoeschtJedeUeberschriftDerStufe()
        Using cnn As New OdbcConnection(CnnKAIBS)
            cnn.Open()
            For Each befehl As String In {"DELETE FROM KAVOR WHERE PROGRAMM = 'POSUCH' AND BENUTZER = 'IBS'",
                                          "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B03S'",
                                          "INSERT INTO KABPRO (FIRMA, NUMMER, KUERZEL, STATUS, KUBEZ1, OZ_MASKE, OZ_S2_STELLEN, OZ_S1_STELLEN, OZ_PO_STELLEN, OZ_IX_STELLEN) VALUES (1, 'B03S', 'STUFEN', 'AN', 'Stufen B03', '12PPPP', 1, 1, 4, 0)",
                                          "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B03S'",
                                          "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT) VALUES (1, 'B03S', '   :   :   :  1:   :        :   ', 'T', 'Los 1')",
                                          "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, DIM, POSART, LV_MENGE, EP_KAL) VALUES (1, 'B03S', '   :   :   :  1:  1:      10:   ', 'F', 'Aushub', 'm3', '1', 10, 20)",
                                          "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT) VALUES (1, 'B03S', '   :   :   :  2:   :        :   ', 'T', 'Los 2')",
                                          "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, DIM, POSART, LV_MENGE, EP_KAL) VALUES (1, 'B03S', '   :   :   :  2:  2:      10:   ', 'F', 'Beton', 'm3', '1', 5, 100)"}
                Using cmd As New OdbcCommand(befehl, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Dim l As New Lauf
        Aktuell(l, "B03S")
        l.Dann(Sub() CType(Teil(l.Haupt, "tsb_POSUCH"), ToolStripItem).PerformClick())
        l.Dann(Sub()
                   Dim f = l.Offen("POSUCH")
                   For Each r As UltraGridRow In CType(Teil(f, "OZANZ"), UltraGrid).Rows
                       r.Cells("MARK").Value = True
                   Next
                   CType(Teil(f, "tsm_STWEG"), ToolStripMenuItem).PerformClick()
               End Sub)
        l.Dann(Sub() l.Offen("POSUCH").Close())
        l.Starte("KABPR111")
        Dim oz = Abfrage(CnnKAIBS, "SELECT OZ FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ", 1, "B03S").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).TrimEnd).ToArray
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Soll die Stufe '2'  entfernt werden?"))
        Assert.Equal({"   :   :   :   :  1:      10:", "   :   :   :   :  2:      10:"}, oz)
    End Sub

    ' KABPO113 (positions), opened from KABPR111's menu for project B0708: a note typed with three
    ' lines (Enter between them) into the note box and saved with F8 is taken over by Funktionen >
    ' LV Mengenermittlungsübernahme into sheet 002 line by line: two formulas and a comment.
    <Fact>
    Public Sub KABPO113_LV_takeoff_takes_every_line_of_a_typed_note()
        Dim l As New Lauf
        Dim po = Function() l.Offen("KABPO113")
        Aktuell(l, "B0708")
        l.Dann(Sub() CType(Teil(l.Haupt, "tsm_KABPO113"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   CType(Teil(po(), "NOTIZ"), Control).Focus()
                   ScreenControlsTests.Schreibe(po(), "#4,0*2,5*0,6=" & vbCr & "Fundament Achse A" & vbCr & "#3,2*1,5*0,5=")
                   B10Tests.Maus(Teil(po(), "F8"))
               End Sub)
        l.Dann(Sub()
                   CType(Teil(po(), "tsm_FUNKTIONEN"), ToolStripMenuItem).ShowDropDown()
                   CType(Teil(po(), "tsm_MAS"), ToolStripMenuItem).ShowDropDown()
               End Sub)
        l.Dann(Sub()
                   Dim feld As ToolStripTextBox = Teil(po(), "tst_BNR")
                   B10Tests.Maus(feld.TextBox)
                   ScreenControlsTests.Schreibe(feld.GetCurrentParent(), "002")
               End Sub)
        l.Dann(Sub()
                   CType(Teil(po(), "tsm_FUNKTIONEN"), ToolStripMenuItem).HideDropDown()
                   CType(Teil(po(), "tsm_MAS"), ToolStripMenuItem).PerformClick()
               End Sub)
        l.Dann(Sub() po().Close())
        l.Starte("KABPR111")
        Assert.Equal({"002 4,0*2,5*0,6 6", "002 Fundament Achse A 0", "002 3,2*1,5*0,5 2,4"}, Abfrage(CnnKAIBS, "SELECT BLATT, NVL(KOM, TERM), ERG FROM KABMED WHERE FIRMA = 1 AND PROJEKT = 'B0708' ORDER BY ADRESSE").Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1) & " " & CDbl(r(2))).ToArray)
    End Sub

    ' Ansicht "Die letzten 100" lists the 100 projects created last, however many the company
    ' has: with 120 new ones the list holds 100 rows.
    <Fact>
    Public Sub KABPR111_DieLetzten100_ZeigtHundertProjekte()
        Using cnn As New OdbcConnection(CnnKAIBS)
            cnn.Open()
            For i = 1 To 120
                Using cmd As New OdbcCommand("INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, DAT_ANL) VALUES (1, ?, 'Hundert', ?)", cnn)
                    cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = "B03H" & i.ToString("000")
                    cmd.Parameters.Add("DAT_ANL", OdbcType.Date).Value = Date.Today
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Dim zeilen As Integer = -1
        Dim l As New Lauf
        l.Dann(Sub() CType(Teil(l.Haupt, "tsm_ANZ_LI_100"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub() zeilen = CType(Teil(l.Haupt, "PRANZ"), UltraGrid).Rows.Count)
        l.Dann(Sub() CType(Teil(l.Haupt, "tsm_ANZ_LI_ALL"), ToolStripMenuItem).PerformClick())
        l.Starte("KABPR111")
        Using cnn As New OdbcConnection(CnnKAIBS)
            cnn.Open()
            Using cmd As New OdbcCommand("DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER LIKE 'B03H%'", cnn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Assert.Equal(100, zeilen)
    End Sub

    ' KABPR111 stores its display options when it closes: "Zusatztext 3" hidden while
    ' "Zusatztext 1" stays shown is stored as hidden, as the next start reads it.
    <Fact>
    Public Sub KABPR111_Schliessen_SpeichertZusatztext3Ausblenden()
        Dim l As New Lauf
        l.Dann(Sub()
                   CType(Teil(l.Haupt, "tsm_AUS_TE1"), ToolStripMenuItem).Checked = False
                   CType(Teil(l.Haupt, "tsm_AUS_TE3"), ToolStripMenuItem).Checked = True
               End Sub)
        l.Starte("KABPR111")
        Dim drvor As String = CStr(Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'KABPR111' AND BENUTZER = 'IBS'").Rows(0)(0))
        Assert.Equal({"F", "T"}, {GL.UFModule.GetItemID(drvor, "tsm_AUS_TE1"), GL.UFModule.GetItemID(drvor, "tsm_AUS_TE3")})
    End Sub

    ' A favourite moved right (right click on slot 3, "Nach rechts verschieben") into an empty
    ' slot 4 leaves slot 3 empty: it moves, it is not doubled.
    <Fact>
    Public Sub KABPR111_FavoritNachRechts_InDenLeerenPlatz_Wandert()
        Dim daten As String = "CB_HOE=T"
        GL.UFModule.PutItemID(daten, "PROG_N03", "GLADRESSEN")
        GL.UFModule.PutItemID(daten, "PROG_B03", "Adressen")
        Abfrage(CnnKAIBS, "UPDATE KAUSERZ SET DATEN = ? WHERE BENUTZER = ?", daten, "IBS")
        Dim l As New Lauf
        l.Dann(Sub()
                   l.Antwort = "F3"
                   GetType(ToolStripItem).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Teil(l.Haupt, "tsb_P03"), {New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)})
               End Sub)
        l.Starte("KABPR111")
        daten = CStr(Abfrage(CnnKAIBS, "SELECT DATEN FROM KAUSERZ WHERE BENUTZER = ?", "IBS").Rows(0)(0))
        Assert.Equal({"", "GLADRESSEN"}, {GL.GLModule.iBSStr(GL.UFModule.GetItemID(daten, "PROG_N03")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(daten, "PROG_N04"))})
        Assert.Empty(l.Fehler)
    End Sub

    ' KABPO113 for project B0708: a note typed with a quoted word and trimmed by one place with
    ' Funktionen > Notizen normieren (Trim) > Links keeps its double quotes (the trim turns only
    ' the DOS umlauts back into umlauts).
    <Fact>
    Public Sub KABPO113_note_trim_keeps_double_quotes()
        Dim l As New Lauf
        Dim po = Function() l.Offen("KABPO113")
        Dim notiz As String = ""
        Aktuell(l, "B0708")
        l.Dann(Sub() CType(Teil(l.Haupt, "tsm_KABPO113"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   CType(Teil(po(), "NOTIZ"), Control).Focus()
                   ScreenControlsTests.Schreibe(po(), "xWand ""A"" innen")
               End Sub)
        l.Dann(Sub()
                   CType(Teil(po(), "tsm_FUNKTIONEN"), ToolStripMenuItem).ShowDropDown()
                   CType(Teil(po(), "tsm_NOTIZ_NORM"), ToolStripMenuItem).ShowDropDown()
                   CType(Teil(po(), "tsm_NOTIZ_NORM_LI"), ToolStripMenuItem).ShowDropDown()
               End Sub)
        l.Dann(Sub()
                   Dim feld As ToolStripTextBox = Teil(po(), "tstb_NOTIZ_NORM_LI")
                   B10Tests.Maus(feld.TextBox)
                   ScreenControlsTests.Schreibe(feld.GetCurrentParent(), "1")
               End Sub)
        l.Dann(Sub()
                   CType(Teil(po(), "tsm_FUNKTIONEN"), ToolStripMenuItem).HideDropDown()
                   CType(Teil(po(), "tsm_NOTIZ_NORM_LI"), ToolStripMenuItem).PerformClick()
               End Sub)
        l.Dann(Sub()
                   notiz = CStr(Teil(po(), "NOTIZ").Value)
                   po().Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Contains("Wand ""A"" innen", notiz)
    End Sub

    ' Optionen "Schnellstartleiste" switched on and off for a user who has no favourites row
    ' (KAUSERZ) yet: the program slots stay hidden, the project favourites empty, and no error.
    <Fact>
    Public Sub KABPR111_Schnellstart_OhneFavoritensatz_BleibtLeer()
        Using cnn As New OdbcConnection(CnnKAIBS)
            cnn.Open()
            Using cmd As New OdbcCommand("DELETE FROM KAUSERZ WHERE BENUTZER = 'IBS'", cnn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim fehler As String = "", sichtbar As Boolean = True
        Dim l As New Lauf
        For i = 1 To 2
            l.Dann(Sub()
                       Try
                           CType(Teil(l.Haupt, "tsm_SSL"), ToolStripMenuItem).PerformClick()
                       Catch ex As Exception
                           fehler &= ex.Message
                       End Try
                       If CType(Teil(l.Haupt, "tsm_SSL"), ToolStripMenuItem).Checked Then sichtbar = CType(Teil(l.Haupt, "tsb_P01"), ToolStripItem).Visible
                   End Sub)
        Next
        ' The sample's row back before the end, where the project favourites are saved into it.
        l.Dann(Sub()
                   Using cnn As New OdbcConnection(CnnKAIBS)
                       cnn.Open()
                       Using cmd As New OdbcCommand("INSERT INTO KAUSERZ (BENUTZER, DATEN) VALUES ('IBS', 'CB_HOE=T')", cnn)
                           cmd.ExecuteNonQuery()
                       End Using
                   End Using
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal("", fehler)
        Assert.False(sichtbar)
        Assert.Empty(l.Fehler)
    End Sub

    ' The company selector while the user types a number without its name (no "-"): KABPR111
    ' switches to that company without an error.
    <Fact>
    Public Sub KABPR111_FirmennummerGetippt_WechseltOhneFehler()
        Dim fehler As String = ""
        Dim l As New Lauf
        l.Dann(Sub()
                   Try
                       CType(Teil(l.Haupt, "tscb_FIRMA"), ToolStripComboBox).Text = "1"
                   Catch ex As Exception
                       fehler = ex.GetType().Name
                   End Try
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal("", fehler)
    End Sub

    ' A stored splitter position (KAVOR KABPR111) that the window cannot take (Mono fits too
    ' large ones itself, not a negative one): the splitters take their standard places and the
    ' start still shows the user's current project.
    <Fact>
    Public Sub KABPR111_ZuGrosserSplitter_ZeigtDasAktuelleProjekt()
        Dim l As New Lauf
        Aktuell(l, "B03T")
        l.Starte("KABPR111")
        Dim drvor As String = CStr(Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'KABPR111' AND BENUTZER = 'IBS'").Rows(0)(0))
        GL.UFModule.PutItemID(drvor, "SPLITTER_HRE", "-100")
        Abfrage(CnnKAIBS, "UPDATE KAVOR SET DRVOR = ? WHERE PROGRAMM = 'KABPR111' AND BENUTZER = 'IBS'", drvor)
        ' As in a new program: no user record and no current project in memory yet.
        Glob("PROJEKT_NR") = "0"
        CType(Glob("dtKAUSER"), DataTable).Clear()
        Dim neu As New Lauf
        Dim angezeigt As String = Nothing
        neu.Dann(Sub() angezeigt = CStr(Teil(neu.Haupt, "H_NUMMER").Value))
        neu.Starte("KABPR111")
        Assert.Equal("B03T", angezeigt)
    End Sub

    ' Projekt löschen (Datei menu), confirmed twice and without archiving, while the database
    ' refuses the delete (KAIBS cannot be reached): the delete reports its error, and the project
    ' is neither reported as deleted nor logged as deleted.
    <Fact>
    Public Sub KABPR111_ProjektLoeschenScheitert_MeldetKeinGeloescht()
        Dim l As New Lauf
        Aktuell(l, "B03T")
        Using antworten As New Timer With {.Interval = 50}
            AddHandler antworten.Tick, Sub()
                                           Dim t As String = CStr(Glob("ASKText"))
                                           l.Antwort = If(t.Contains("sicher") OrElse t.Contains("Wirklich") OrElse t.Contains("archivieren"), "F2", "F1")
                                       End Sub
            antworten.Start()
            l.Dann(Sub()
                       Dim app As New BAR.AppVariable
                       app.cnnStrgKAIBS = "uid=KAIBS;dsn=KEINE;pwd=ibs"
                       CType(Teil(l.Haupt, "tsm_LOESCHEN"), ToolStripMenuItem).PerformClick()
                   End Sub)
            l.Dann(Sub()
                       Dim app As New BAR.AppVariable
                       app.cnnStrgKAIBS = CnnKAIBS
                   End Sub)
            l.Starte("KABPR111")
        End Using
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Verbindung zu KAIBS"))
        Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("gelöscht!"))
        Assert.Equal(0, Abfrage(CnnDBIBS, "SELECT DATEN FROM ADPROTO WHERE DATEN LIKE ?", "%'B03T' wurde von%").Rows.Count)
    End Sub

End Class
