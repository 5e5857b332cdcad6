' Keeps a per-company project pattern in the KAVOR table and manages this form's display options:
' two grid layouts, row heights, header and key colours, and reopening the last used program.
' L_SETZE_PM reads or creates the KAVOR row keyed by the zero-padded PR_FIRMA and the user value
' "PROJEKT". It writes the Projektkennung from tst_NEU into that row's DRVOR string, then slides
' A_PROJEKT to hide or show the create controls. The splitter handlers and the tsm_PVANZ_alt
' toggle size SAANZ and PVANZ_alt side by side from the splitter positions, while StartMerker and
' KeinTrigger suppress handlers during startup or programmatic changes. Messages go through the
' shared ASKText, DollarStatus and ASK() dialog, and tsm_STANDARD_Click reads its result before
' deleting a user's defaults and opening the stored program modally.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ColumnChooser
Imports Infragistics.Documents.Excel

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Saves tst_NEU.Text as the project identifier for the current company. KAVOR rows are found
    ''' by PROGRAMM (the padded company number) and BENUTZER fixed to "PROJEKT", and the ODBC
    ''' adapter writes either a new row or the changed first row back. A failed write shows a
    ''' message and ends the method before the layout animation.
    ''' </summary>
    Private Sub L_SETZE_PM()
        '*** 15.04.09
        Dim VorPR_FIRMA As String
        ' PR_FIRMA is padded to three characters for the PROGRAMM key, e.g. 7 becomes "007" and 42
        ' becomes "042"; a value of length 3 or more is used unchanged.
        VorPR_FIRMA = CStr(PR_FIRMA)
        Select Case VorPR_FIRMA.Length
            Case 3
            Case 2
                VorPR_FIRMA = "0" & VorPR_FIRMA
            Case 1
                VorPR_FIRMA = "00" & VorPR_FIRMA
        End Select
        '*** 15.04.09 Ende

        Dim cmdKAVOR As New OdbcCommand

        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = VorPR_FIRMA
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "PROJEKT"
            cmdKAVOR.CommandType = CommandType.Text

            ' Clearing dtKAVOR drops rows left from an earlier call before the adapter fills it
            ' for this key.
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete statements from the SELECT,
            ' which needs the KAVOR query to return a primary key or unique column; passing True
            ' names the parameters after the columns.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)

            'Set the Transact-SQL used to update the database, allowing
            'overwrite of the original handwritten statement
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            Dim drSuch As DataRow = Nothing

            ' The row count returned by this Fill decides the branch: zero creates a fresh row,
            ' otherwise the first row is edited.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                ' A new row starts from an empty DRVOR string, and PROGRAMM and BENUTZER repeat
                ' the query key so the next call finds this row.
                drSuch = dtKAVOR.NewRow
                PutItemID(DRVOR, "Projektkennung", tst_NEU.Text)
                drSuch.Item("DRVOR") = DRVOR
                drSuch.Item("PROGRAMM") = VorPR_FIRMA
                drSuch.Item("BENUTZER") = "PROJEKT"
                dtKAVOR.Rows.Add(drSuch)

                Try
                    daKAVOR.Update(dtKAVOR)

                Catch excep As Exception
                    ' ASKText is rebuilt from empty with text lines T0 to T5, button captions B0
                    ' to B5 and a BI entry, and DollarStatus is zeroed before ASK() shows it;
                    ' every message in this file follows the same pattern.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler bei der Neuanlage des Projektmusters.")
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
                    PutItemID(ASKText, "BI", "I")

                    DollarStatus = 0
                    ASK()

                    ' The exception and current stack trace go to Fehlermeldung after the user
                    ' closes the message; Exit Sub then skips the layout change, and the Finally
                    ' disposes the command.
                    Dim MErr As New Fehlermeldung(New StackTrace, excep)
                    Exit Sub
                Finally
                    cmdKAVOR.Dispose()
                End Try

            Else
                ' An existing row keeps its stored DRVOR string, and PutItemID sets the
                ' Projektkennung item in that string before the changed row is written back
                ' through the generated UpdateCommand.
                DRVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
                drSuch = dtKAVOR.Rows(0)
                PutItemID(DRVOR, "Projektkennung", tst_NEU.Text)
                drSuch.Item("DRVOR") = DRVOR

                Try
                    daKAVOR.Update(dtKAVOR)
                Catch excep As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Ändern des Projektmusters.")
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
                    PutItemID(ASKText, "BI", "I")

                    DollarStatus = 0
                    ASK()

                    Dim MErr As New Fehlermeldung(New StackTrace, excep)
                    Exit Sub
                End Try

            End If

            ' An empty identifier hides the create entries and slides A_PROJEKT left; a non-empty
            ' one slides it back right and then shows them again. The sleeps run on the UI thread,
            ' so input is blocked during the slide.
            If tst_NEU.Text = "" Then

                Threading.Thread.Sleep(50)
                tsm_ANLAGE.Visible = False
                B_NEU.Visible = False
                ' The field widens only when it is not already at x=236.
                If A_PROJEKT.Left <> 236 Then A_PROJEKT.Width = A_PROJEKT.Width + 36
                ' Moves the field one pixel at a time from x=268 to x=236, 33 positions at 10 ms
                ' each, so the slide takes about a third of a second.
                For y As Integer = 268 To 236 Step -1

                    Threading.Thread.Sleep(10)
                    A_PROJEKT.Location = (New Drawing.Point(y, 7))
                Next y
                Refresh()
            Else
                Threading.Thread.Sleep(50)
                ' Mirrors the left slide: the field narrows by 36 unless it is already at x=268,
                ' moves right in 33 one-pixel steps, and only then are tsm_ANLAGE and B_NEU shown
                ' again.
                If A_PROJEKT.Left <> 268 Then A_PROJEKT.Width = A_PROJEKT.Width - 36
                For x As Integer = 236 To 268

                    Threading.Thread.Sleep(10)
                    A_PROJEKT.Location = (New Drawing.Point(x, 7))
                Next x
                tsm_ANLAGE.Visible = True
                B_NEU.Visible = True
                Refresh()
            End If

        Catch excep As Exception
            ' Errors outside the two write attempts, such as a failing SELECT or command build, or
            ' an error during the slide, land here with their own message.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Speichern des Projektmusters.")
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
            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()

            Dim MErr As New Fehlermeldung(New StackTrace, excep)
        Finally
            cmdKAVOR.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Switches between the current PVANZ grid, with SAANZ filling its pane, and the older
    ''' PVANZ_alt grid placed beside a resized SAANZ. Both sizes are computed from the splitters
    ''' before either branch runs.
    ''' </summary>
    Private Sub tsm_PVANZ_alt_Click(sender As Object, e As EventArgs) Handles tsm_PVANZ_alt.Click
        ' Each grid in the old layout gets half the vertical splitter distance, and the height is
        ' the pane below SPLITTER_HLI; e.g. a distance of 800 gives 400 pixels wide, and a height
        ' of 700 with a distance of 300 gives 400 pixels high.
        Dim GridBreite As Integer = CInt(SPLITTER_VER.SplitterDistance / 2)
        Dim GridHöhe As Integer = SPLITTER_HLI.Height - SPLITTER_HLI.SplitterDistance


        If tsm_PVANZ_alt.Checked = False Then
            'Jetzt aktiv PVANZ
            'altes PVANZ löschen
            PVANZ_alt.Hide()
            PVANZ.Show()
            'SAANZ maximieren
            SAANZ.Dock = DockStyle.Fill

            ' The second splitter is set to 300 here and to 600 for the old layout; ShowDropDown
            ' reopens the display menu so the user can keep choosing options.
            SPLITTER_RV2.SplitterDistance = 300

            tsm_ANZ.ShowDropDown()
        Else
            '*** Jetzt altes PVANZ aufbauen
            PVANZ.Hide()
            ' Dock has to be cleared before Width and Height take effect, because a control docked
            ' with Fill is sized by its container.
            SAANZ.Dock = DockStyle.None
            SAANZ.Width = GridBreite
            SAANZ.Height = GridHöhe
            PVANZ_alt.Show()
            ' PVANZ_alt sits one pixel right of SAANZ and takes the same size.
            PVANZ_alt.Location = New Drawing.Point(GridBreite + 1, 0)
            PVANZ_alt.Width = SAANZ.Width
            PVANZ_alt.Height = SAANZ.Height

            ' Row height is a tenth of the pane height, e.g. a 400-pixel pane gives rows of 40, so
            ' about ten rows are visible.
            PVANZ_alt.DisplayLayout.Override.DefaultRowHeight = CInt(GridHöhe / 10)
            SPLITTER_RV2.SplitterDistance = 600
            tsm_ANZ.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the old layout's two grids as tall as the pane below SPLITTER_HLI while the splitter
    ''' is dragged; it does nothing during startup or while the current PVANZ layout is shown.
    ''' </summary>
    Private Sub SPLITTER_HLI_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SPLITTER_HLI.SplitterMoved
        If StartMerker = True Then Exit Sub
        If tsm_PVANZ_alt.Checked = False Then Exit Sub
        'altes PVANZ aufbauen
        Dim GridHöhe As Integer
        GridHöhe = SPLITTER_HLI.Height - SPLITTER_HLI.SplitterDistance
        SAANZ.Height = GridHöhe
        PVANZ_alt.Height = GridHöhe

        ' Row heights follow the pane only when the row-height option is on: a 480-pixel pane
        ' gives 48 for PVANZ_alt and 30 for SAANZ, so SAANZ shows about sixteen rows.
        If tsm_ZEIHOE.Checked Then
            PVANZ_alt.DisplayLayout.Override.DefaultRowHeight = CInt(GridHöhe / 10)
            SAANZ.DisplayLayout.Override.DefaultRowHeight = CInt(GridHöhe / 16)
        End If
    End Sub

    ''' <summary>
    ''' Width counterpart to the height handler: both grids take half the vertical splitter
    ''' distance, and PVANZ_alt is moved so it stays just right of SAANZ.
    ''' </summary>
    Private Sub SPLITTER_VER_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SPLITTER_VER.SplitterMoved
        If StartMerker = True Then Exit Sub
        If tsm_PVANZ_alt.Checked = False Then Exit Sub
        'altes PVANZ aufbauen
        Dim GridBreite As Integer
        GridBreite = CInt(SPLITTER_VER.SplitterDistance / 2)
        SAANZ.Width = GridBreite
        PVANZ_alt.Width = GridBreite

        PVANZ_alt.Location = New Drawing.Point(GridBreite + 1, 0)
    End Sub

    ''' <summary>
    ''' Turning the option off only reopens the menus and leaves current row heights as they are.
    ''' Turning it on shows a notice and then applies pane-based heights to all three grids at once:
    ''' a tenth of the pane for PVANZ and PVANZ_alt, and a sixteenth for SAANZ.
    ''' </summary>
    Private Sub tsm_ZEIHOE_Click(sender As Object, e As EventArgs) Handles tsm_ZEIHOE.Click
        If StartMerker = True Then Exit Sub
        If tsm_ZEIHOE.Checked = False Then
            tsm_ANZ.ShowDropDown()
            tsm_PVANZ_alt.ShowDropDown()
            Exit Sub
        End If

        Dim LastGridHight As Integer = SPLITTER_HLI.Height - SPLITTER_HLI.SplitterDistance

        ASKText = ""
        PutItemID(ASKText, "T0", "Die Zeilenhöhe wird beim nächsten Programmstart aktiviert.")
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
        PutItemID(ASKText, "BI", "I")

        DollarStatus = 0
        ASK()

        PVANZ_alt.DisplayLayout.Override.DefaultRowHeight = CInt(LastGridHight / 10)
        PVANZ.DisplayLayout.Override.DefaultRowHeight = CInt(LastGridHight / 10)
        SAANZ.DisplayLayout.Override.DefaultRowHeight = CInt(LastGridHight / 16)

        ' Reopening tsm_ANZ and tsm_PVANZ_alt keeps the menu open after the notice.
        tsm_ANZ.ShowDropDown()
        tsm_PVANZ_alt.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Opens the program named in LetztesProgramm as a modal dialog, after optionally deleting that
    ''' user's KAVOR defaults for it. An empty name only shows a notice.
    ''' </summary>
    Private Sub tsm_STANDARD_Click(sender As Object, e As EventArgs) Handles tsm_STANDARD.Click

        If LetztesProgramm = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es ist noch kein letztes Programm aktiviert.")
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
            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()
        Else


            Cursor.Current = Cursors.WaitCursor

            'Das neue Programm aufrufen
            Dim frm As New Form  'irgendeine Maske, die gleich überschrieben wird
            If LetztesProgramm = "KABRK300" Then
                frm = KABRK300
            ElseIf LetztesProgramm = "KAL380" Then
                frm = KABRK300
            ElseIf LetztesProgramm = "KABGO115" Then
                frm = KABGO115
            ElseIf LetztesProgramm = "KABEN220" Then
                frm = KABEN220
            ElseIf LetztesProgramm = "KABKK213" Then
                frm = KABKK213
            ElseIf LetztesProgramm = "KABSK210" Then
                frm = KABSK210
            ElseIf LetztesProgramm = "KABTK215" Then
                frm = KABTK215
            ElseIf LetztesProgramm = "KAL250" Then
                frm = KAL250
            ElseIf LetztesProgramm = "KABPO113" Then
                ' For KABPO113 the RTF flag is switched on when tsm_RTF is checked; it is not
                ' switched off here when tsm_RTF is unchecked.
                If tsm_RTF.Checked = True And RTF_AKTIV = False Then
                    RTF_AKTIV = True
                End If
                frm = KABPO113
            ElseIf LetztesProgramm = "KABGM300" Then
                frm = KABGM300
            ElseIf LetztesProgramm = "KABME310" Then
                frm = KABME310
            ElseIf LetztesProgramm = "KABTM305" Then

                frm = KABTM305
            ElseIf LetztesProgramm = "KAL600" Then

                frm = KAL600
            ElseIf LetztesProgramm = "KAL601" Then

                frm = KAL601
            ElseIf LetztesProgramm = "KAL602" Then

                frm = KAL602
            ElseIf LetztesProgramm = "KAL603" Then

                frm = KAL603
            ElseIf LetztesProgramm = "KAL604" Then

                frm = KAL604
            Else
                ASKText = ""
                PutItemID(ASKText, "T0", "Kann das letzte Programm'" & LetztesProgramm & "' nicht aufrufen.")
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
                PutItemID(ASKText, "BI", "I")

                DollarStatus = 0
                ASK()
                Exit Sub
            End If

            ' With tsm_Programmauswahl checked, the user is told which program starts and is
            ' offered deletion of the KAVOR defaults; only a DollarStatus of 2 after the dialog
            ' runs the DELETE.
            If tsm_Programmauswahl.Checked = True Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Programm '" & LetztesProgramm & "' wird jetzt aktiv!")
                PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
                PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Nein")
                PutItemID(ASKText, "B1", "Ja (Löschen)")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "I")

                DollarStatus = 0
                ASK()

                If DollarStatus = 2 Then
                    Dim cmdKAVOR As New OdbcCommand
                    Try
                        cmdKAVOR.Connection = cnnPGMKAIBS
                        cmdKAVOR.Parameters.Clear()
                        ' The delete runs before the form is shown, so the form starts without
                        ' that user's saved defaults. A failed delete is reported and the form
                        ' opens anyway.
                        cmdKAVOR.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = LetztesProgramm
                        cmdKAVOR.CommandType = CommandType.Text
                        cmdKAVOR.ExecuteNonQuery()

                    Catch excep As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler beim Löschen des Vorgabesatzes.")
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
                        PutItemID(ASKText, "BI", "I")

                        DollarStatus = 0
                        ASK()

                        Dim MErr As New Fehlermeldung(New StackTrace, excep)
                    Finally
                        cmdKAVOR.Dispose()
                    End Try
                End If
            End If

            ' This form stays disabled while the dialog runs. The Finally re-enables it even if
            ' ShowDialog throws, and such an exception is discarded without a message; focus then
            ' returns to H_NUMMER.
            frm.ShowInTaskbar = False
            Try
                Me.Enabled = False
                frm.ShowDialog()
                frm.Dispose()


            Catch excep As Exception
            Finally
                Me.Enabled = True
            End Try
            H_NUMMER.Focus()


        End If
    End Sub

    ''' <summary>
    ''' The status text appears while the pointer is over the combo and is cleared on leave; Refresh
    ''' repaints at once so the change is visible immediately.
    ''' </summary>
    Private Sub tscb_HEADER_MouseEnter(sender As Object, e As EventArgs) Handles tscb_HEADER.MouseEnter
        iBS_SetStatusText("Hintergrundfarbe der Spaltenüberschriften (der Grids) und Maskentextoptionen")
        Refresh()
    End Sub

    Private Sub tscb_HEADER_MouseLeave(sender As Object, e As EventArgs) Handles tscb_HEADER.MouseLeave
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Maps the chosen name to a colour for grid headers. Any other text, including an empty one,
    ''' leaves HeaderFarbe as Color.Empty, which also resets the combo's back colour. Events raised
    ''' while KeinTrigger or StartMerker is set are ignored.
    ''' </summary>
    Private Sub tscb_HEADER_TextChanged(sender As Object, e As EventArgs) Handles tscb_HEADER.TextChanged
        If KeinTrigger = True Then Exit Sub
        If StartMerker = True Then Exit Sub
        HeaderFarbe = Color.Empty
        If tscb_HEADER.Text = "PeachPuff" Then
            HeaderFarbe = Color.PeachPuff
        ElseIf tscb_HEADER.Text = "Firebrick" Then
            HeaderFarbe = Color.Firebrick
        ElseIf tscb_HEADER.Text = "LightBlue" Then
            HeaderFarbe = Color.LightBlue
        ElseIf tscb_HEADER.Text = "LemonChiffon" Then
            HeaderFarbe = Color.LemonChiffon
        ElseIf tscb_HEADER.Text = "LightGreen" Then
            HeaderFarbe = Color.LightGreen
        ElseIf tscb_HEADER.Text = "LightCoral" Then
            HeaderFarbe = Color.LightCoral
        ElseIf tscb_HEADER.Text = "LightSalmon" Then
            HeaderFarbe = Color.LightSalmon
        ElseIf tscb_HEADER.Text = "LightPink" Then
            HeaderFarbe = Color.LightPink
        ElseIf tscb_HEADER.Text = "LightSlateGray" Then
            HeaderFarbe = Color.LightSlateGray
        ElseIf tscb_HEADER.Text = "LightYellow" Then
            HeaderFarbe = Color.LightYellow
        ElseIf tscb_HEADER.Text = "WhiteSmoke" Then
            HeaderFarbe = Color.WhiteSmoke
        ElseIf tscb_HEADER.Text = "CornflowerBlue" Then
            HeaderFarbe = Color.CornflowerBlue
        ElseIf tscb_HEADER.Text = "FloralWhite" Then
            HeaderFarbe = Color.FloralWhite
        ElseIf tscb_HEADER.Text = "Goldenrod" Then
            HeaderFarbe = Color.Goldenrod
        ElseIf tscb_HEADER.Text = "Honeydew" Then
            HeaderFarbe = Color.Honeydew
        ElseIf tscb_HEADER.Text = "MintCream" Then
            HeaderFarbe = Color.MintCream
        End If
        tscb_HEADER.BackColor = HeaderFarbe

        ' Unless tsm_ANZ_ST or tsm_ANZ_AG is checked, headings and data are reloaded after
        ' HeaderFarbe changes; in those two views only the stored colour and the combo change.
        If tsm_ANZ_ST.Checked = True Then Exit Sub
        If tsm_ANZ_AG.Checked = True Then Exit Sub
        L_HOLE_PR() 'enthält die Überschriften
        L_PR_LIST() 'enthält die Daten

    End Sub

    Private Sub tscb_F7_MouseEnter(sender As Object, e As EventArgs) Handles tscb_F7.MouseEnter
        iBS_SetStatusText("Hintergrundfarbe beim Auslösen mit F7")
        Refresh()
    End Sub

    Private Sub tscb_F7_MouseLeave(sender As Object, e As EventArgs) Handles tscb_F7.MouseLeave
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Same mapping for the F7 colour with its own eight names. Unlike the header handler it checks
    ''' only KeinTrigger, so it also runs while StartMerker is set, and it reloads nothing.
    ''' </summary>
    Private Sub tscb_F7_TextChanged(sender As Object, e As EventArgs) Handles tscb_F7.TextChanged
        If KeinTrigger = True Then Exit Sub
        F7Farbe = Color.Empty
        If tscb_F7.Text = "Firebrick" Then
            F7Farbe = Color.Firebrick
        ElseIf tscb_F7.Text = "LightCoral" Then
            F7Farbe = Color.LightCoral
        ElseIf tscb_F7.Text = "LightCyan" Then
            F7Farbe = Color.LightCyan
        ElseIf tscb_F7.Text = "LightGray" Then
            F7Farbe = Color.LightGray
        ElseIf tscb_F7.Text = "LightPink" Then
            F7Farbe = Color.LightPink
        ElseIf tscb_F7.Text = "LightSalmon" Then
            F7Farbe = Color.LightSalmon
        ElseIf tscb_F7.Text = "Honeydew" Then
            F7Farbe = Color.Honeydew
        ElseIf tscb_F7.Text = "MintCream" Then
            F7Farbe = Color.MintCream
        End If
        tscb_F7.BackColor = F7Farbe
    End Sub

    ''' <summary>
    ''' F8 counterpart of the F7 status text, cleared again when the pointer leaves.
    ''' </summary>
    Private Sub tscb_F8_MouseEnter(sender As Object, e As EventArgs) Handles tscb_F8.MouseEnter
        iBS_SetStatusText("Hintergrundfarbe beim Auslösen mit F8")
        Refresh()
    End Sub

    Private Sub tscb_F8_MouseLeave(sender As Object, e As EventArgs) Handles tscb_F8.MouseLeave
        iBS_SetStatusText("")
        Refresh()
    End Sub


End Class
