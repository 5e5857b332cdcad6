' Runs a form that loads project positions and measurement data over two ODBC connections, lets
' the user search positions, and saves its own window layout for each user. L_START opens the
' connections and builds the views from the load event, and closing the form writes the layout
' back through L_SETZE_VG before the connections close. A search first queries the current project
' and up to ten reference projects with SQL, and only if that finds nothing does it walk the
' position grid tree for the first matching row. A toolbar toggle switches the position grid
' between two views. StartMerker is set during start-up and cleared on the first paint, and until
' then several handlers do nothing.
Imports System.Data.Odbc
Imports GL
Imports GL.VB
Imports GLTable
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid


Partial Friend Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Me_Text As String = "Ansätze | Aufmaßblatt kopieren [09.03.2021]"

    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben

    Private cnnPGMDBIBS As New OdbcConnection
    Private cnnPGMKAIBS As New OdbcConnection

    Private daKAVOR As New OdbcDataAdapter
    Private dtKAVOR As New DataTable

    Private daKASFIT As New OdbcDataAdapter
    Private dtKASFIT As New DataTable

    Private daKABPRO As New OdbcDataAdapter
    Private dtKABPRO As New DataTable

    Private daKABPRQ As New OdbcDataAdapter
    Private dtKABPRQ As New DataTable

    Private daKABPOS As New OdbcDataAdapter
    Private dtKABPOS As New DataTable
    Private dtOKABPOS As New DataTable

    Private daKABPO1 As New OdbcDataAdapter
    Private dtKABPO1 As New DataTable

    Private daKABPOS_REF As New OdbcDataAdapter
    Private dtKABPOS_REF As New DataTable

    Private daKABPON As New OdbcDataAdapter
    Private dtKABPON As New DataTable

    Private daKABMED As New OdbcDataAdapter
    Private dtKABMED As New DataTable

    Private daKABMEN As New OdbcDataAdapter
    Private dtKABMEN As New DataTable

    Private daKABMEA As New OdbcDataAdapter
    Private dtKABMEA As New DataTable

    Private daKABMEK As New OdbcDataAdapter
    Private dtKABMEK As New DataTable
    Private cbKABMEK As New OdbcCommandBuilder
    Private dtMEK As New DataTable

    Private AKPR As String = ""

    Private MEMA As String = ""
    ''' <summary>
    ''' Ten reference project numbers, slots 0 to 9, each passed as its own PROJEKT parameter in the
    ''' search query, next to the current project.
    ''' </summary>
    Private PROREF(9) As String
    Private PROZUF(100) As String

    Private kopieren_aktiv As Boolean = False
    Private letztesFeld As Boolean = False

    ''' <summary>
    ''' Position-grid view flag. L_ANZ_UM flips it, and B_SUCH_Click sets it to False when it shows
    ''' search hits in OZANZ.
    ''' </summary>
    Private P_TRE As Boolean = True
    ''' <summary>
    ''' True from start-up until the first Paint. While it is set, tsm_NORM_Click and SUEIN_KeyDown
    ''' return at once, so they cannot act on a form that is not yet shown.
    ''' </summary>
    Private StartMerker As Boolean = True

    Private ebene As Integer = 1

    Private nicht_da_oz As Boolean = True
    Private nicht_da_no As Boolean = True
    Private AKT_FELD As String = ""

    Private P_SORT As String = ""
    Private ka_gruppe As String = "A"

    Private nichts_machen As Boolean = False

    Private HITS As Integer = 0

    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100

    Private dtMED As New DataTable
    Private ZielAdresse As String = ""

    ''' <summary>
    ''' When greater than zero, L_SETZE_VG saves this value as SPLITTER_HOU instead of the
    ''' splitter's current distance.
    ''' </summary>
    Private Splitter_HOU_ORG As Integer = 0

    Private OZRef As String = ""
    Private RIndUeb As Integer = 0


    ''' <summary>
    ''' Saves the window state, position, size, menu check states and splitter distances into the
    ''' DRVOR text of this form's KAVOR row for the current user. The row is found by form Name and
    ''' user. Each setting is stored with PutItemID under its own key, and the row is written back
    ''' with a command-builder update.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim LOKALECOMMANDKAVOR As New OdbcCommand
        LOKALECOMMANDKAVOR.Parameters.Clear()

        Try
            With LOKALECOMMANDKAVOR
                .Connection = cnnPGMKAIBS

                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = LOKALECOMMANDKAVOR

            ' The table is cleared before Fill so that Rows(0) below is the freshly read row and
            ' not one left over from an earlier call.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The insert, update and delete commands are generated from the SELECT, so Update
            ' below can write the changed row back.
            Dim CMB As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = CMB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = CMB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = CMB.GetDeleteCommand(True)

            Dim V_ As String = ""
            ' Only the first matching row is used. If the user has no KAVOR row yet, Rows(0)
            ' throws and the catch block shows the error dialog without saving anything.
            V_ = CStr(dtKAVOR.Rows(0).Item("DRVOR"))

            With dtKAVOR.Rows(0)
                ' Each flag is stored as T/F. AUFSETZEN is stored as R or P depending on
                ' tsm_AUF_PRANZ.
                If WindowState = FormWindowState.Maximized Then
                    PutItemID(V_, "MERKER_MAX", "T")
                Else
                    PutItemID(V_, "MERKER_MAX", "F")
                End If

                PutItemID(V_, "X_POS", CStr(Me.Location.X))
                PutItemID(V_, "Y_POS", CStr(Me.Location.Y))

                PutItemID(V_, "ME_X", CStr(Me.Width))
                PutItemID(V_, "ME_Y", CStr(Me.Height))

                If tsm_AUF_PRANZ.Checked Then
                    PutItemID(V_, "AUFSETZEN", "R")
                Else
                    PutItemID(V_, "AUFSETZEN", "P")
                End If

                If tsm_SCHRIST.Checked Then
                    PutItemID(V_, "tsm_SCHRIST", "T")
                Else
                    PutItemID(V_, "tsm_SCHRIST", "F")
                End If
                If tsm_KOBLA.Checked Then
                    PutItemID(V_, "tsm_KOBLA", "T")
                Else
                    PutItemID(V_, "tsm_KOBLA", "F")
                End If
                If tsm_POLI.Checked Then
                    PutItemID(V_, "tsm_POLI", "T")
                Else
                    PutItemID(V_, "tsm_POLI", "F")
                End If
                If tsm_NFE.Checked Then
                    PutItemID(V_, "tsm_NFE", "T")
                Else
                    PutItemID(V_, "tsm_NFE", "F")
                End If
                If tsm_TT.Checked Then
                    PutItemID(V_, "tsm_TT", "T")
                Else
                    PutItemID(V_, "tsm_TT", "F")
                End If

                Dim ii As Integer = 0
                ii = SPLITTER_HOR.SplitterDistance
                PutItemID(V_, "SPLITTER_HOR", CStr(ii))

                ' Example: if Splitter_HOU_ORG is 320 and the live distance is 150, then 320 is
                ' saved.
                If Splitter_HOU_ORG > 0 Then
                    ii = Splitter_HOU_ORG
                Else
                    ii = SPLITTER_HOU.SplitterDistance
                End If
                PutItemID(V_, "SPLITTER_HOU", CStr(ii))

                ii = SPLITTER_VER.SplitterDistance
                PutItemID(V_, "SPLITTER_VER", CStr(ii))

                .Item("DRVOR") = V_
                .Item("PROGRAMM") = Name
                .Item("BENUTZER") = AppVar.BENUTZER
            End With

            ' Update sends only the modified row, using the command built from the SELECT above.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' Any failure while reading or writing the row ends up here, and the user sees a
            ' single OK dialog. The ASKText keys T0–T5 hold the message lines and B0–B5 the
            ' buttons.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der KABEX310")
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

        Finally
            If LOKALECOMMANDKAVOR IsNot Nothing Then
                LOKALECOMMANDKAVOR.Dispose()
            End If
        End Try
    End Sub

    Private Sub KABEX310_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Sets F7 to F7Farbe, repaints, waits 100 ms, then sets it to F7_FARBE_H, which gives a
        ' short visible flash on close.
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' The layout must be saved before the connections are closed, because L_SETZE_VG reads and
        ' writes KAVOR through cnnPGMKAIBS.
        L_SETZE_VG()

        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KABEX310_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub KABEX310_Load(sender As Object, e As EventArgs) Handles Me.Load
        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' Opens both connections, reads the settings, then lists the reference projects, the
    ''' positions and the sheets of the project KABME310 handed over. StartMerker is cleared by
    ''' the first paint.
    ''' </summary>
    Private Sub L_START()
        KASOUT.START_INI()
        PALAB(Me)
        StartMerker = True
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' A failed open only sets DollarStatus to -999. The title and the following loads
            ' still run against whatever connection state is left.
            DollarStatus = -999
        End Try
        Me.Text = Me_Text
        L_PB_ANZ("AUS", 0)
        L_HOLE_VG()
        L_SCHRIST()
        L_HOLE_REF()
        L_ZEIGE_RLV()
        L_RL_TREE()
        L_HOLE_BL()
    End Sub

    Private Sub KABEX310_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
    End Sub

    Private Sub KABEX310_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
    End Sub

    Private Sub KABEX310_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
    End Sub

    Private Sub KABEX310_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
    End Sub

    Private Sub KABEX310_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' Only the first paint does anything here: it clears StartMerker and so unlocks the
        ' guarded handlers.
        If StartMerker = False Then : Exit Sub : End If

        StartMerker = False
    End Sub

    Sub New()
        InitializeComponent()
    End Sub

    ' Rechner 
    Private Sub cnm218_Rechner_Click(sender As Object, e As System.EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As System.EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    Private Sub tsm_Fernwartung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_Fernwartung.Click
        tsm_FAVI.PerformClick()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsb_Umschalten_Click(sender As Object, e As EventArgs) Handles tsb_Umschalten.Click
        L_ANZ_UM()
    End Sub

    Private Sub L_ANZ_UM()

        ' The grid is unbound first, so the view rebuilt by L_RL_TREE does not start from the
        ' previous data source.
        OZANZ.DataSource = Nothing

        ' Switching to False only rebuilds the view. Switching back to True first reloads the
        ' project's positions from KABPOS.
        If P_TRE = True Then
            P_TRE = False
            L_RL_TREE()
        Else
            P_TRE = True

            Dim LOKALECOMMAND As New OdbcCommand

            Try
                With LOKALECOMMAND
                    .Connection = cnnPGMKAIBS

                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"

                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    ' Only rows whose OZ compares greater than this fixed text are read, sorted by
                    ' OZ.
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    .CommandType = CommandType.Text
                End With
                daKABPOS.SelectCommand = LOKALECOMMAND

                ' A new table replaces the old one instead of being cleared, so earlier results
                ' are not merged into the reload.
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                Dim VOZ As String = ""
                ' Each row's OZ is passed to KAS113_LSHIFT along with the G_ variables. The loop
                ' stops at the first row after which G_POS is non-empty, so L_RL_TREE runs with
                ' the G_ values left by that row.
                For ab As Integer = 0 To dtKABPOS.Rows.Count - 1
                    VOZ = iBSStr(dtKABPOS.Rows(ab).Item("OZ"))
                    KAS113_LSHIFT(VOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    If G_POS <> "" Then : Exit For : End If
                Next

                L_RL_TREE()

            Catch ex As Exception
                Dim Fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Finally
                If LOKALECOMMAND IsNot Nothing Then
                    LOKALECOMMAND.Dispose()
                End If
            End Try

        End If
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        ' Ignored before the first paint.
        If StartMerker = True Then : Exit Sub : End If

        X_POS = 0
        Y_POS = 0
        ' Resets to a fixed 690×900 window at 0,0 with fixed splitter distances, and saves this
        ' layout at once through L_SETZE_VG.
        Me.Width = 690
        Me.Height = 900

        SPLITTER_HOR.SplitterDistance = 100
        SPLITTER_HOU.SplitterDistance = 320
        SPLITTER_VER.SplitterDistance = 300

        Me.WindowState = FormWindowState.Normal

        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        L_SETZE_VG()
    End Sub

    Private Sub SPLITTER_VER_Enter(sender As Object, e As EventArgs) Handles SPLITTER_VER.Enter
    End Sub

    Private Sub SPLITTER_HOR_Enter(sender As Object, e As EventArgs) Handles SPLITTER_HOR.Enter
    End Sub

    Private Sub SPLITTER_HOU_Enter(sender As Object, e As EventArgs) Handles SPLITTER_HOU.Enter
    End Sub

    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged
        ' The search runs on typing only when SUEIN_AKTIV is set, and only once the text is at
        ' least SUEIN_AB characters long. Example: with SUEIN_AB = 3, typing "abc" searches on the
        ' third character and again on every later one.
        If SUEIN_AKTIV = False Then : Exit Sub : End If

        '
        'aktuelle Länge der Suchzeichenkette
        '
        Dim vonstellen As Integer = SUEIN.TextLength

        If SUEIN_AB <= vonstellen Then
            B_SUCH.PerformClick()

            ' The search moves focus to a grid, so focus and the caret are returned to the end of
            ' the input so the user can keep typing.
            SUEIN.Focus()
            SUEIN.SelectionStart = SUEIN.TextLength

        End If
    End Sub

    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter

        If SUEIN_AKTIV = True Then
            SUEIN.Appearance.ForeColor = System.Drawing.Color.Green
            SUEIN.Appearance.BackColor = System.Drawing.Color.Wheat
            SUEIN.CharacterCasing = CharacterCasing.Lower
        Else
            SUEIN.Appearance.ForeColor = System.Drawing.Color.Green
            SUEIN.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
            SUEIN.CharacterCasing = CharacterCasing.Lower
        End If

    End Sub

    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown

        If StartMerker = True Then : Exit Sub : End If

        With e
            ' Enter triggers the search. The navigation keys listed, and every other key, do
            ' nothing here.
            Select Case .KeyValue
                Case Keys.Up
                    Exit Sub

                Case Keys.Down
                    Exit Sub

                Case Keys.Right
                    Exit Sub

                Case Keys.Left
                    Exit Sub

                Case Keys.PageDown
                    Exit Sub

                Case Keys.PageUp
                    Exit Sub

                Case Keys.Home
                    Exit Sub

                Case Keys.Enter
                    B_SUCH.PerformClick()
                    Exit Sub

                Case Keys.End
                    Exit Sub

            End Select
        End With

        Exit Sub
    End Sub

    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave
        ' Leaving the input moves focus to the search button.
        B_SUCH.Focus()
    End Sub

    Private Sub B_SUCH_Click(sender As Object, e As EventArgs) Handles B_SUCH.Click
        Dim NeuerEintrag As String = CStr(SUEIN.Value)
        Dim merker As Boolean = False

        '
        'Eingabe ist leer
        '
        Dim AnzahlGefunden As Integer = 0

        ' An empty term shows a warning dialog and returns focus to the input without querying.
        If NeuerEintrag = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keinen Suchbegriff eingegeben!")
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

            SUEIN.Focus()
            Exit Sub
        End If

        ' The term is added to the drop-down history only if no existing item has exactly the same
        ' text, so the history holds no duplicates.
        For i As Integer = 0 To SUEIN.Items.Count - 1
            If SUEIN.Items.All(i).ToString = NeuerEintrag Then
                merker = True
                Exit For
            End If
        Next

        If merker = False Then
            SUEIN.Items.Add(NeuerEintrag)
        End If

        '
        ' in OZs
        ' zuerst PROJEKT nach Referenz-Projekten
        '
        Dim LOKALECOMMAND As New OdbcCommand

        LOKALECOMMAND.Parameters.Clear()

        Try
            With LOKALECOMMAND
                .Connection = cnnPGMKAIBS

                ' Searches the current project and the ten PROREF projects together. LOWER(TEXT)
                ' LIKE '%term%' finds the term anywhere in the text, and since SUEIN lower-cases
                ' typed input, the match does not depend on letter case.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND (PROJEKT = ? OR PROJEKT = ? OR PROJEKT = ? OR PROJEKT = ? OR PROJEKT = ? OR PROJEKT = ? OR PROJEKT = ? OR PROJEKT = ? OR PROJEKT = ? OR PROJEKT = ? OR PROJEKT = ?) AND KZ_STUFE = ? AND LOWER(TEXT) LIKE ? ORDER BY OZ"

                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(0)
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(1)
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(2)
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(3)
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(4)
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(5)
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(6)
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(7)
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(8)
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(9)
                ' KZ_STUFE is bound as False, so only rows with that flag unset are returned.
                MacheCmdParameterBool(LOKALECOMMAND, "KZ_STUFE", False)
                .Parameters.Add("TEXT", OdbcType.Char).Value = "%" + NeuerEintrag + "%"
                .CommandType = CommandType.Text
            End With
            daKABPOS_REF.SelectCommand = LOKALECOMMAND

            '
            ' dtKABPOS_REF mit den gefundenen Positionen der Referenz laden
            '
            dtKABPOS_REF = New DataTable
            daKABPOS_REF.Fill(dtKABPOS_REF)

            ' The number of SQL hits decides the path: any hit goes on to the result list below,
            ' and zero hits falls back to the grid tree search.
            AnzahlGefunden = dtKABPOS_REF.Rows.Count

            '
            ' es wurde keine Referenz-Leistung gefunden
            ' also, im laufenden ANSATZ schauen
            '
            If AnzahlGefunden = 0 Then
                '
                ' Ersetzen Komma gegen Punkt
                '
                NeuerEintrag = NeuerEintrag.Replace(",", ".")

                ' Before walking the tree, commas in the term are replaced with dots, so "1,5" is
                ' looked for as "1.5". Each top-level row is searched depth-first, and the first
                ' hit activates that row and returns.
                For Each Child As UltraGridRow In OZANZ.Rows
                    '
                    ' hier und weiter absteigen und erstes Auftreten suchen.
                    '
                    If L_HOLE_OZ(Child, NeuerEintrag) = True Then
                        SUEIN.Value = ""
                        MEANZ.Focus()
                        MEANZ.PerformAction(CType(31, UltraGridAction), False, False)
                        Exit Sub
                    End If
                Next
            End If

            '
            ' es wurde keine Referenz-Leistung gefunden
            ' und, auch nicht im laufenden ANSATZ
            '
            If AnzahlGefunden = 0 Then
                ' Reached only when neither the SQL query nor the grid tree found anything. An
                ' information dialog is shown and focus goes back to the input.
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Daten mit den gewünschten Suchkriterien [-->Referenzpositionen] gefunden")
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

                SUEIN.Focus()

                Exit Sub
            End If

        Catch ex As Exception
            Dim Fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            ' The Exit Subs inside Try still run the Finally block, so the command is always
            ' disposed.
            Exit Sub
        Finally
            If LOKALECOMMAND IsNot Nothing Then
                LOKALECOMMAND.Dispose()
            End If
        End Try
        '
        ' die ABSOLUTE OZ am Projekt aufbauen
        ' Drehen und Spiegeln beachten
        '
        dtKABPOS_REF.Columns.Add("DROZ", GetType(String))
        ' Three display columns are added to the freshly filled result table. Adding them once per
        ' search works because the table is newly created each time.
        dtKABPOS_REF.Columns.Add("KURZ", GetType(String))
        dtKABPOS_REF.Columns.Add("PRNR", GetType(String))

        ' For each hit, the OZ goes through KAS113_LSHIFT_REF, and the resulting REF_DROZ is
        ' stored per row along with the trimmed text and project number.
        For i As Integer = 0 To dtKABPOS_REF.Rows.Count - 1
            With dtKABPOS_REF.Rows(i)
                Dim VREF_DROZ As String = G_DROZ
                Dim VOZ As String = iBSStr(dtKABPOS_REF.Rows(i).Item("OZ"))
                KAS113_LSHIFT_REF(VOZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)
                .Item("DROZ") = REF_DROZ
                .Item("KURZ") = iBSStr(dtKABPOS_REF.Rows(i).Item("TEXT")).Trim
                .Item("PRNR") = iBSStr(dtKABPOS_REF.Rows(i).Item("PROJEKT")).Trim
            End With
        Next

        ' Shows the hits directly as the grid's data source and marks the view as not the tree
        ' view, so the next toggle rebuilds the tree.
        P_TRE = False
        OZANZ.DataSource = dtKABPOS_REF
        OZANZ.Focus()

        Exit Sub
    End Sub

    ''' <summary>
    ''' Depth-first search for the first row whose TX cell contains the term, using case-sensitive
    ''' IndexOf. The first hit is activated and True is returned up through every recursion level.
    ''' </summary>
    Private Function L_HOLE_OZ(ByRef udr As UltraGridRow, _such As String) As Boolean
        ' A row that has children is not tested itself. Only its descendants are, each child being
        ' checked before its own subtree.
        If udr.HasChild = True Then
            For Each Kinder As UltraGridChildBand In udr.ChildBands
                For Each Kind As UltraGridRow In Kinder.Rows
                    If iBSStr(Kind.Cells("TX").Value).IndexOf(_such) >= 0 Then
                        Kind.Activated = True
                        Return True
                    End If

                    If L_HOLE_OZ(Kind, _such) = True Then : Return True : End If
                Next
            Next

        Else
            ' A row without children is tested directly. This covers a top-level row passed in by
            ' the caller.
            If iBSStr(udr.Cells("TX").Value).IndexOf(_such) >= 0 Then
                udr.Activated = True
                Return True
            End If
        End If

        Return False
    End Function

    Private Sub tsb_PRSUCH_Click(sender As Object, e As EventArgs) Handles tsb_PRSUCH.Click
        tsm_PRSUCH.PerformClick()
    End Sub

End Class
