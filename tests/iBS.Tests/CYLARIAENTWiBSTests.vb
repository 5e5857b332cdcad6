' These tests drive iBS controls on a shown iBSForm by handing window messages straight to each
' control's non-public WndProc, then read back what the screens would read. They check the field
' values, the focus colour, the number and date rules of iBSTextBox, the F2 status text and the
' grid's header menu. The grid test runs its own message loop, where a timer answers message
' boxes, picks menu items and starts scripted steps one at a time. The colour test changes the
' shared iBSWCVariable.WCVar and puts it back in a Finally.
Imports System.Drawing
Imports System.Windows.Forms
Imports CYLARIA.ENTW.iBS
Imports Xunit

''' <summary>
''' CYLARIA.ENTW.iBS: the controls on an iBSForm as the screens fill and read them, the focus
''' colour, the iBSTextBox field rules and the F2 panel of iBSForm.
''' </summary>
Public Class CYLARIAENTWiBSTests

    ''' <summary>Schickt dem Eingabefeld (im Editor dem inneren Feld) Fenster-Nachrichten wie die Tastatur.</summary>
    Private Shared Sub Senden(ctl As Control, msg As Integer, ParamArray tasten() As Integer)
        ' Composite controls such as the editor hold their input field as a child, so the loop
        ' descends through first children until it reaches a text box or button, or a control with
        ' no children.
        Dim ziel As Control = ctl
        Do While Not TypeOf ziel Is TextBoxBase AndAlso Not TypeOf ziel Is ButtonBase AndAlso ziel.Controls.Count > 0
            ziel = ziel.Controls(0)
        Loop
        ' Focus comes first so the message reaches the control as it would during real typing.
        ziel.Focus()
        ' WndProc is protected, so it is called by reflection; each key or character code travels
        ' as wParam of a message built for the target's handle.
        Dim wndProc = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each t In tasten
            wndProc.Invoke(ziel, New Object() {Message.Create(ziel.Handle, msg, New IntPtr(t), IntPtr.Zero)})
        Next
        ' Lets the handlers queued by the messages run before the caller asserts.
        Application.DoEvents()
    End Sub

    Private Shared Sub Tippen(ctl As Control, text As String)
        ' Each character becomes one WM_CHAR with its UTF-16 code, so "Meier" sends five messages.
        Senden(ctl, &H102, text.Select(Function(c) AscW(c)).ToArray())     ' WM_CHAR
    End Sub

    ''' <summary>
    ''' Down and up go as separate messages so the check box sees a complete press of Space.
    ''' </summary>
    Private Shared Sub Leertaste(ctl As Control)
        Senden(ctl, &H100, Keys.Space)                                      ' WM_KEYDOWN
        Senden(ctl, &H101, Keys.Space)                                      ' WM_KEYUP
    End Sub

    <Fact>
    Public Sub EingabeAufIBSForm_LiefertWertWieDieMasken()
        Using frm As New iBSForm
            Dim ute As New iBSuTextEditor With {.Location = New Point(10, 10)}
            Dim cb As New iBSCheckBox With {.Location = New Point(10, 40), .Text = "Aktiv", .iBSMerkmal01 = "AKTIV"}
            frm.Controls.Add(ute)
            frm.Controls.Add(cb)
            ' Showing the form and pumping messages creates and lays out the controls before any
            ' input reaches them.
            frm.Show()
            Application.DoEvents()

            Tippen(ute, "Meier")
            Leertaste(cb)

            Assert.Equal("Meier", CStr(ute.Value))
            Assert.True(cb.Checked)
            Assert.Equal("AKTIV", cb.iBSMerkmal01)
        End Using
    End Sub

    <Fact>
    Public Sub Aktivfarbe_BeimBetretenGesetztBeimVerlassenZurueck()
        ' Kept so the Finally can assign it back to iBSWCVariable.WCVar even if an assertion
        ' fails.
        Dim alt = iBSWCVariable.WCVar
        Try
            iBSWCVariable.WCVar.MitAktivFarbe = True
            iBSWCVariable.WCVar.AktivFarbe = Color.Yellow
            Using frm As New iBSForm
                Dim cb As New iBSCheckBox With {.BackColor = Color.White}
                Dim cbo As New iBSComboBox With {.Top = 30, .BackColor = Color.White}
                frm.Controls.Add(cb)
                frm.Controls.Add(cbo)
                frm.Show()
                cb.Focus()
                Application.DoEvents()
                Assert.Equal(Color.Yellow, cb.BackColor)
                ' Moving focus to the combo box must restore the check box's own White and colour
                ' the combo box instead.
                cbo.Focus()
                Application.DoEvents()
                Assert.Equal(Color.White, cb.BackColor)
                Assert.Equal(Color.Yellow, cbo.BackColor)
            End Using
        Finally
            iBSWCVariable.WCVar = alt
        End Try
    End Sub

    <Fact>
    Public Sub TextBoxZahl_WeistBuchstabenAbUndFormatiertBeimVerlassen()
        Using frm As New iBSForm
            Dim tb As New iBSTextBox With {.iBSFeldTyp = iBSTextBox.iBSEnumFeldTyp.iBSZahl, .iBSDisplayFormat = "#,##0.00"}
            Dim tb2 As New iBSTextBox With {.Top = 30}
            frm.Controls.Add(tb)
            frm.Controls.Add(tb2)
            frm.Show()
            ' The letter and the second comma are refused, so "12a34,5," leaves "1234,5".
            Tippen(tb, "12a34,5,")
            Assert.Equal("1234,5", tb.Text)
            tb2.Focus()
            Application.DoEvents()
            ' The expected text comes from Format under the same culture as the control, so the
            ' comparison holds in any locale.
            Assert.Equal(Format(1234.5, "#,##0.00"), tb.Text)

            ' Once the field type is day.month.year, an ISO date handed in turns into
            ' "05.03.2024".
            tb.iBSFeldTyp = iBSTextBox.iBSEnumFeldTyp.iBSDatumTMJ
            tb.iBSTextFormtieren = "2024-03-05"
            Assert.Equal("05.03.2024", tb.Text)
        End Using
    End Sub

    <Fact>
    Public Sub F2Taste_ZeigtArtDerMaskeUndSchaltetAus()
        ' Adressen: F2 sucht in der Bankverbindung mit Alt-F2.
        Using frm As New iBSForm With {.iBSArtF2Taste = iBSForm.iBSEnumArtF2Taste.Suche}
            frm.Show()
            ' With iBSArtF2Taste set to Suche, switching F2 on shows "Alt-F2" in the status strip
            ' label.
            frm.iBS_F2TasteEin()
            Assert.Equal("Alt-F2", frm.ibs_tsslF2.Text)
            Assert.True(frm.iBSF2TasteEin)
            frm.iBS_F2TasteAus()
            Assert.Equal("", frm.ibs_tsslF2.Text)
            Assert.False(frm.iBSF2TasteEin)

            ' Setting a status text must switch the strip back on and make it visible even after
            ' it was turned off.
            frm.iBSMitStatusStrip = False
            frm.iBS_SetStatusText("Hinweis")
            Assert.True(frm.iBSMitStatusStrip)
            Assert.True(frm.iBS_StatusStrip.Visible)
        End Using
    End Sub

    ' Das Kopfmenü des Grids (rechte Maustaste auf den Spaltenkopf) kommt bei jedem Rechtsklick neu:
    ' in Firma 7, die keine GLFIRMA-Zeile hat, werden die Spalteneinstellungen gespeichert, und
    ' "In welchen Firmen ...?" nennt sie dann ohne Namen, statt mit einem Fehler abzubrechen.
    <Fact>
    Public Sub GridKopfmenue_InWelchenFirmen_NenntFirmaOhneGLFIRMA()
        Dim alle = Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' Menu item texts in the order the two right clicks should pick them: first save for the
        ' current firm, then ask in which firms settings exist.
        Dim wahl As New Queue(Of String)({"Spalteneinstellungen speichern (aktuelle Firma)", "In welchen Firmen gibt es Spalteneinstellungen?"})
        ' gezeigt holds each menu already served, so a menu that stays open across several ticks
        ' is only acted on once.
        Dim gezeigt As New List(Of Menu), meldungen As New List(Of String)
        ' One column with one row gives the grid a header cell at column 0 to click on.
        Dim dt As New DataTable
        dt.Columns.Add("NUMMER")
        dt.Rows.Add("1")
        Using frm As New iBSForm, wecker As New System.Windows.Forms.Timer With {.Interval = 100}
            Dim ug As New iBSuGrid With {.Name = "UGKOPF", .Dock = DockStyle.Fill, .iBSLayoutVerwalten = True, .iBSFirma = 7,
                                         .iBSProgramm = "CYLTEST", .iBSBenutzer = "IBS", .iBSLayoutName = "STANDARD",
                                         .iBSConnectionString = B03Tests.CnnDBIBS, .DataSource = dt}
            frm.Controls.Add(ug)
            ' Zweimal die rechte Maustaste auf den Spaltenkopf, dann die Maske schließen; Menü und
            ' Meldungen werden bedient, während sie offen sind, wie ein Benutzer klickt.
            Dim rechts = Sub()
                             Dim view = ug.Controls.OfType(Of DataGridView)().Single()
                             ' Row index -1 is the column header; its centre is converted from the
                             ' view's coordinates to the grid's, which receives the mouse event.
                             Dim kopf = view.GetCellDisplayRectangle(0, -1, False)
                             Dim p = ug.PointToClient(view.PointToScreen(New Point(kopf.X + kopf.Width \ 2, kopf.Y + kopf.Height \ 2)))
                             GetType(Control).GetMethod("OnMouseDown", alle).Invoke(ug, {New MouseEventArgs(MouseButtons.Right, 1, p.X, p.Y, 0)})
                         End Sub
            ' Two right clicks and then Close, which ends Application.Run.
            Dim schritte As New Queue(Of Action)({rechts, rechts, Sub() frm.Close()})
            ' läuft blocks the next step until the previous one has returned; takte counts timer
            ' ticks.
            Dim läuft As Boolean = False, takte As Integer = 0
            AddHandler wecker.Tick,
                Sub()
                    takte += 1
                    ' After 300 ticks of 100 ms, about 30 seconds, the loop is ended so a hanging
                    ' menu cannot block the test run.
                    If takte > 300 Then Application.ExitThread()
                    ' A visible message box is answered first, then a new menu, and only then the
                    ' next step, so steps never start while a box or menu waits.
                    Dim box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso f.Visible)
                    Dim tracker = GetType(Control).GetProperty("ActiveTracker", alle).GetValue(frm)
                    ' The form's non-public ActiveTracker exposes the open context menu through
                    ' its TopMenu field.
                    Dim menu = If(tracker Is Nothing, Nothing, CType(tracker.GetType.GetField("TopMenu", alle).GetValue(tracker), Menu))
                    If box IsNot Nothing Then
                        meldungen.Add(CStr(box.GetType.GetField("msgbox_text", alle).GetValue(box)))
                        box.DialogResult = DialogResult.OK
                    ElseIf menu IsNot Nothing AndAlso Not gezeigt.Contains(menu) Then
                        gezeigt.Add(menu)
                        Dim punkt = menu.MenuItems.Cast(Of MenuItem).First(Function(m) m.Text = wahl.Peek)
                        wahl.Dequeue()
                        ' The item runs through BeginInvoke so the tick handler returns before the
                        ' item opens any message box that the next tick must answer.
                        frm.BeginInvoke(Sub() tracker.GetType.GetMethod("ExecFocusedItem", alle).Invoke(tracker, New Object() {menu, punkt}))
                    ElseIf Not läuft AndAlso schritte.Count > 0 Then
                        Dim s = schritte.Dequeue()
                        läuft = True
                        frm.BeginInvoke(Sub()
                                            Try
                                                s()
                                            Finally
                                                ' Cleared in Finally so a failing step still lets
                                                ' the following steps run.
                                                läuft = False
                                            End Try
                                        End Sub)
                    End If
                End Sub
            wecker.Start()
            Application.Run(frm)
        End Using
        ' Each of the two right clicks must have opened its own menu.
        Assert.Equal(2, gezeigt.Count)
        ' Exactly one message is expected; firm 7 appears as "007 - " with nothing after it,
        ' because it has no GLFIRMA row and so no name.
        Assert.Equal({"Es gibt Spalteneinstellungen für die folgende Firma:" & vbCrLf & "007 - " & vbCrLf}, meldungen)
    End Sub

End Class
