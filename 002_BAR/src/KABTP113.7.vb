' Form logic for tabular position entry: it loads through L_START, keeps per-user presets, maps
' function keys to buttons, and reloads the position list with a filter mode. Presets (window
' geometry, splitter distances, grid row height and menu check states) are packed into the DRVOR
' string of one KAVOR row, keyed by form name and user, and saved by L_SETZE_VG. Filter menu items
' set p_sort before each L_OZ_LIST call. Sub-dialogs run modally while this form is disabled.
' L_ENDE saves presets before closing the connections.
Imports iBSWindowsControls2.iBSUtils
Imports GL

Partial Public Class KABTP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Me_Text As String = "Tabellarische Positionserfassung [03.03.2024]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    ''' <summary>
    ''' cnnPGMKAIBS serves the KAVOR preset queries in L_SETZE_VG; both connections are closed in
    ''' L_ENDE and again in FormClosed.
    ''' </summary>
    Dim cnnPGMDBIBS As ODBC.ODBCConnection = New ODBC.ODBCConnection()
    Dim cnnPGMKAIBS As ODBC.ODBCConnection = New ODBC.ODBCConnection()

    ''' <summary>
    ''' x_pos and y_pos are set to zero by tsm_NORM_Click so the reset window lands at the top-left
    ''' of the desktop.
    ''' </summary>
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0
    Dim HITS As Int32 = 0

    ' Daten für Spezifikation
    Dim daKAVOR As New ODBC.ODBCDataAdapter
    ''' <summary>
    ''' dtKAVOR holds the preset row for this form and user; it is refilled on every L_SETZE_VG call
    ''' and written back through daKAVOR.
    ''' </summary>
    Dim dtKAVOR As New DataTable
    Dim daKASPOA As New ODBC.ODBCDataAdapter
    Dim dtKASPOA As New DataTable
    Dim daKABPRO As New ODBC.ODBCDataAdapter
    Dim dtKABPRO As New DataTable

    ' Daten für Ordnungszahlen
    Dim daKABPRZ As New ODBC.ODBCDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New ODBC.ODBCCommandBuilder

    Dim daKABPOS As New ODBC.ODBCDataAdapter
    Dim dtKABPOS As New DataTable

    Dim daKABPOS1 As New ODBC.ODBCDataAdapter
    Dim dtKABPOS1 As New DataTable

    ''' <summary>
    ''' Saves the current layout and options into the existing KAVOR row. If no row matches, Rows(0)
    ''' throws, the Catch shows the error and nothing is saved, so a row must already exist for this
    ''' form and user.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdINSERT As New ODBC.ODBCCommand
        cmdINSERT.Parameters.Clear()
        Try
            cmdINSERT.Connection = cnnPGMKAIBS

            ' The placeholders are positional, so the two Parameters.Add calls must stay in the
            ' same order as the question marks.
            cmdINSERT.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdINSERT.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdINSERT.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdINSERT.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdINSERT

            ' Clearing first keeps repeated calls (from tsm_NORM, L_ENDE and FormClosed) from
            ' piling rows into the table; Fill opens a closed connection itself, so this also
            ' works after the connections were closed.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' Generiere Update, Insert, Delete
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            ' Each PutItemID call stores one named value into the DRVOR string; the string goes
            ' back into the row only after every key has been set.
            Dim DRVOR As String = ""
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dim DRVOR_ROW As DataRow = dtKAVOR.Rows(0)

            With Me
                ' The maximized flag is kept apart from position and size, which describe the
                ' window in its current state.
                If .WindowState = FormWindowState.Maximized Then    ' Maximiert?
                    PutItemID(DRVOR, "MERKER_MAX", "T")
                Else
                    PutItemID(DRVOR, "MERKER_MAX", "F")
                End If
                PutItemID(DRVOR, "X_POS", .Location.X)
                PutItemID(DRVOR, "Y_POS", .Location.Y)
                PutItemID(DRVOR, "ME_X", .Width)
                PutItemID(DRVOR, "ME_Y", .Height)
            End With

            Dim HOEHE As Integer = 0
            With Me
                HOEHE = SPLITTER_VER.SplitterDistance
                PutItemID(DRVOR, "SPLITTER_VER", HOEHE)

                HOEHE = SPLITTER_HOR.SplitterDistance
                PutItemID(DRVOR, "SPLITTER_HOR", HOEHE)
                Try
                    ' ActiveRow is Nothing when the grid has no active row; the exception is
                    ' swallowed and OZANZ_ZH keeps whatever value DRVOR already held.
                    PutItemID(DRVOR, "OZANZ_ZH", iBSInt(OZANZ.ActiveRow.Height))
                Catch ex As Exception
                End Try

                ' Every checked-state option is stored as "T" or "F".
                If .tsm_SCHRIST.Checked = True Then
                    PutItemID(DRVOR, "tsm_SCHRIST", "T")
                Else
                    PutItemID(DRVOR, "tsm_SCHRIST", "F")
                End If
                If .tsm_TON.Checked = True Then
                    PutItemID(DRVOR, "tsm_TON", "T")
                Else
                    PutItemID(DRVOR, "tsm_TON", "F")
                End If
                If .tsm_AUF.Checked = True Then
                    PutItemID(DRVOR, "tsm_AUF", "T")
                Else
                    PutItemID(DRVOR, "tsm_AUF", "F")
                End If
                If .tsm_EPF.Checked = True Then
                    PutItemID(DRVOR, "Mit_EPF", "T")
                Else
                    PutItemID(DRVOR, "Mit_EPF", "F")
                End If
                If .tsm_TT.Checked = True Then
                    PutItemID(DRVOR, "tsm_TT", "T")
                Else
                    PutItemID(DRVOR, "tsm_TT", "F")
                End If
                If .tsm_EXART_EXCEL.Checked = True Then
                    PutItemID(DRVOR, "EXART_EXCEL", "T")
                Else
                    PutItemID(DRVOR, "EXART_EXCEL", "F")
                End If
                If .tsm_EXART_PDF.Checked = True Then
                    PutItemID(DRVOR, "EXART_PDF", "T")
                Else
                    PutItemID(DRVOR, "EXART_PDF", "F")
                End If
                If .tsm_SW.Checked = True Then
                    PutItemID(DRVOR, "SCHWARZ_WEISS", "T")
                Else
                    PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                End If
                If .tsm_QUER.Checked = True Then
                    PutItemID(DRVOR, "PDF_QUER", "T")
                Else
                    PutItemID(DRVOR, "PDF_QUER", "F")
                End If
                If .tsm_MIT.Checked = True Then
                    PutItemID(DRVOR, "tsm_MIT", "T")
                Else
                    PutItemID(DRVOR, "tsm_MIT", "F")
                End If
                If .tsm_OHNE.Checked = True Then
                    PutItemID(DRVOR, "tsm_OHNE", "T")
                Else
                    PutItemID(DRVOR, "tsm_OHNE", "F")
                End If

                ' The first checked size among 9 to 12 wins; for example, with tsm_10 and tsm_11
                ' both checked, "10" is saved, and with none checked the value falls back to "8".
                If .tsm_09.Checked = True Then
                    PutItemID(DRVOR, "GRAD", "9")
                ElseIf .tsm_10.Checked = True Then  ' Checked?
                    PutItemID(DRVOR, "GRAD", "10")
                ElseIf .tsm_11.Checked = True Then  ' Checked?
                    PutItemID(DRVOR, "GRAD", "11")
                ElseIf .tsm_12.Checked = True Then  ' Checked?
                    PutItemID(DRVOR, "GRAD", "12")
                Else
                    PutItemID(DRVOR, "GRAD", "8")
                End If
            End With


            ' The key columns are written back with the string, so the row changes only in place;
            ' because the row came from Fill, Update sends an update rather than an insert.
            DRVOR_ROW.Item("DRVOR") = DRVOR
            DRVOR_ROW.Item("PROGRAMM") = Me.Name
            DRVOR_ROW.Item("BENUTZER") = AppVar.BENUTZER

            'Einfügen oder Updaten des Satzes in der Tabelle
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' Any failure is reported through Fehlermeldung with the current stack trace, and the
            ' method ends without writing the presets.
            Dim st As New StackTrace
            Dim sf As StackFrame
            Dim strAlleDaten As String

            ' Endekennung rausfiltern und StackTrace-Informationen in Variable merken
            strAlleDaten = st.ToString.Replace(Chr(10), Chr(11))
            strAlleDaten = strAlleDaten.Replace(Chr(13), Chr(11))

            sf = st.GetFrame(st.FrameCount - 1)

            'Ausgabe der letzten Zeile
            Dim Fehler As New Fehlermeldung(st, ex)
            Exit Sub

        Finally
            ' The Finally block disposes the command even when the Catch leaves through Exit Sub.
            If Not cmdINSERT Is Nothing Then
                cmdINSERT.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: presets are saved before the connections close, then Close raises
    ''' FormClosed, which runs its own cleanup.
    ''' </summary>
    Private Sub L_ENDE()
        Call iBS_SetStatusText("Programmende....[Setzen der Vorgaben]")
        Me.Refresh()

        L_SETZE_VG()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

        Me.Close()
    End Sub

    ''' <summary>
    ''' While StartMerker is True, tsm_NORM_Click returns at once without touching the layout.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim nichts_machen As Boolean = False
    ''' <summary>
    ''' Filter mode set by the menu handlers before L_OZ_LIST: "" for all, "OHNE", "FEST" or
    ''' "TEXTSUCHE".
    ''' </summary>
    Dim p_sort As String = ""

    Private Sub KABTP113_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub
    Private Sub KABTP113_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
    End Sub
    Private Sub KABTP113_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
    End Sub

    ''' <summary>
    ''' L_START runs before translation, so controls it creates or labels are translated as well.
    ''' </summary>
    Private Sub KABTP113_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        L_START()
        iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' F7 and Escape both trigger the F7 button, which closes the form; returning True marks the
    ''' key as handled, while Control, Enter and all other keys go on to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Control
            Case Keys.F7, Keys.Escape
                F7.Focus()
                F7.PerformClick()
                Return True

            Case Keys.Enter

            Case Keys.F1
                F1.Focus()
                F1.PerformClick()
                Return True

            Case Keys.F2
                F2.Focus()
                F2.PerformClick()
                Return True

            Case Keys.F8
                F8.Focus()
                F8.PerformClick()
                Return True

        End Select
Weiter:
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Only Enter messages whose LParam equals this fixed value are turned into a Tab keystroke;
    ''' every other Enter goes to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Enter
                If CInt(msg.LParam) = 20080415 Then
                    System.Windows.Forms.SendKeys.Send("{TAB}")
                    Return True
                End If

        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


    ''' <summary>
    ''' The button colour flashes for 200 ms; Refresh repaints at once because Sleep blocks the UI
    ''' thread. Close then raises FormClosed.
    ''' </summary>
    Private Sub F7_Click(sender As System.Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe

        Me.Refresh()

        System.Threading.Thread.Sleep(200)

        F7.BackColor = F7_FARBE_H

        Me.Refresh()

        Me.Close()

    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As System.EventArgs) Handles tsm_ENDE.Click
        Call L_ENDE()
    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each filter item sets p_sort and then rebuilds the list.
    ''' </summary>
    Private Sub tsn_OHNE_Click(sender As Object, e As EventArgs) Handles tsn_OHNE.Click
        p_sort = "OHNE"
        Call L_OZ_LIST()
    End Sub

    Private Sub tsn_ALLE_Click(sender As Object, e As EventArgs) Handles tsn_ALLE.Click
        p_sort = ""
        Call L_OZ_LIST()
    End Sub
    ''' <summary>
    ''' On leaving the search box, empty text brings up a one-button warning instead of a search;
    ''' unused text and button slots are set to empty.
    ''' </summary>
    Private Sub tsn_Textsuche_LostFocus(sender As Object, e As EventArgs) Handles tsn_TEXT.LostFocus
        If tsn_TEXT.Text = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keinen Suchtext eingegeben!")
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

            ' DollarStatus is reset before ASK so that a result left over from an earlier dialog
            ' is not read.
            DollarStatus = 0
            Call ASK()
        Else
            p_sort = "TEXTSUCHE"
            Call L_OZ_LIST()
        End If
    End Sub

    Private Sub tsn_MIT_Click(sender As Object, e As EventArgs) Handles tsn_MIT.Click
        p_sort = "FEST"
        Call L_OZ_LIST()
    End Sub

    Dim BAUAKTE_PROJEKT As String = ""
    Dim sum_lv As Decimal = 0
    ''' <summary>
    ''' Default grid row height, the same 25 that tsm_NORM_Click applies.
    ''' </summary>
    Dim ozanz_zh As Integer = 25

    Dim RTF_ARIAL_09 As Boolean = False
    Dim RTF_ARIAL_10 As Boolean = False
    Dim RTF_ARIAL_11 As Boolean = False
    Dim RTF_ARIAL_12 As Boolean = False
    Dim RTF_COURIER_09 As Boolean = False
    Dim RTF_COURIER_10 As Boolean = False
    Dim RTF_COURIER_11 As Boolean = False
    Dim RTF_COURIER_12 As Boolean = False

    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow()
    Dim dzPROTO As Integer = 0

    ''' <summary>
    ''' All cleanup (sound, button flash, preset save, logoff, closing connections) runs only when
    ''' variant "210" is not listed in VerboteneVarianten; disposal and the menu notice run either
    ''' way.
    ''' </summary>
    Private Sub KABTP113_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If VerboteneVarianten.IndexOf("210") < 0 Then

            'TON essen Programmende einschalten

            If tsm_TON.Checked = True Then
                SOUND(TonProgrammEnde, 1000)
            End If

            F7.BackColor = F7Farbe

            Me.Refresh()

            System.Threading.Thread.Sleep(100)

            F7.BackColor = F7_FARBE_H

            ' Presets are saved before logoff and before the connections close.
            L_SETZE_VG()

            L_ABMELDEN(AppVar.BENUTZER)

            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If
        ' The menu is told about the end of the program only for non-modal forms, and any
        ' exception here is ignored.
        Try
            Me.Dispose()

            If Me.Modal = False Then
                If Not AppVar.MENU Is Nothing Then
                    AppVar.MENU.PGMEnde(Me.Name)
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        GL.HardCopy(Me)
    End Sub

    Private Sub tsm_ZEBRA_Click(sender As Object, e As EventArgs)
        L_OZ_LIST()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    ''' <summary>
    ''' Toolbar buttons forward to their menu items through PerformClick, so each action lives in
    ''' one handler.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the window to fixed values (1290 by 1000 at the top-left, splitters at 150 and 900,
    ''' row height 25) and saves them as presets at once.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then
            Exit Sub
        End If

        x_pos = 0               ' X-Position neu setzen
        y_pos = 0               ' Y-Position neu setzen

        Me.Width = 1290         ' Breite des Fensters
        Me.Height = 1000        ' Höhe des Fensters
        SPLITTER_HOR.SplitterDistance = 150
        SPLITTER_VER.SplitterDistance = 900

        ' WindowState is set to Normal first so that the new bounds apply to the restored window.
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
        If Not OZANZ.ActiveRow Is Nothing Then
            OZANZ.ActiveRow.Height = 25
        End If

        L_SETZE_VG()    ' Vorgabewerte setzen

    End Sub



    ''' <summary>
    ''' Reopening both drop-downs keeps the menu visible after a check toggles, so both export
    ''' formats can be chosen in one pass.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The tooltip component follows the tsm_TT check state.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The export caption reflects the chosen formats; with neither checked, the text stays as it
    ''' was.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

    ''' <summary>
    ''' The tooltip names the Bauakte project only when BAUAKTE_PROJEKT is set.
    ''' </summary>
    Private Sub tsm_EXCEL_MouseEnter(sender As Object, e As EventArgs) Handles tsm_EXCEL.MouseEnter
        If BAUAKTE_PROJEKT = "" Then
            tsm_EXCEL.ToolTipText = "Übergabe der Kalkulation nach Excel"
        Else
            tsm_EXCEL.ToolTipText = "Übernahme der Kalkulation nach Excel und in die Bauakte: " & BAUAKTE_PROJEKT
        End If
    End Sub

    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub

    ''' <summary>
    ''' The form stays disabled while the modal QUICKY dialog is open and is re-enabled in Finally,
    ''' even on error.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click
        Dim QUICKY As New QUICKY
        QUICKY.QUICKY_NAM = Me.Name
        QUICKY.QUICKY_BEZ = "210" & vbCrLf & "S c h n e l l k a l k u l a t i o n"
        QUICKY.ShowInTaskbar = False

        Try
            Me.Enabled = False
            QUICKY.AutoScroll = True
            QUICKY.ShowInTaskbar = False
            QUICKY.ShowDialog()

            QUICKY.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            Dim strAlleDaten As String

            ' Endekennung rausfiltern und StackTrace-Informationen in Variable merken
            strAlleDaten = st.ToString.Replace(Chr(10), Chr(11))
            strAlleDaten = strAlleDaten.Replace(Chr(13), Chr(11))

            sf = st.GetFrame(st.FrameCount - 1)

            'Ausgabe der letzten Zeile
            Dim Fehler As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' With no FolgeProgramm the grid gets focus; otherwise the form closes through F7. After
        ' an error, Exit Sub skips this step.
        If FolgeProgramm = "" Then
            OZANZ.Focus()
        Else
            F7.PerformClick()
        End If

    End Sub

    Private Sub tsb_KAL250_Click(sender As Object, e As EventArgs) Handles tsb_KAL250.Click
        tsm_KAL250.PerformClick()
    End Sub

    ''' <summary>
    ''' This dialog runs the same way as QUICKY: a wait cursor is shown and the form is disabled
    ''' until the modal dialog returns.
    ''' </summary>
    Private Sub tsm_250_Click(sender As Object, e As EventArgs) Handles tsm_KAL250.Click
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim KAL250 As New KAL250

        KAL250.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KAL250.ShowDialog()

            KAL250.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            Dim strAlleDaten As String

            ' Endekennung rausfiltern und StackTrace-Informationen in Variable merken
            strAlleDaten = st.ToString.Replace(Chr(10), Chr(11))
            strAlleDaten = strAlleDaten.Replace(Chr(13), Chr(11))

            sf = st.GetFrame(st.FrameCount - 1)

            'Ausgabe der letzten Zeile
            Dim Fehler As New Fehlermeldung(st, ex)
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

    End Sub

    Private Sub tsb_KAL113_Click(sender As Object, e As EventArgs) Handles tsb_KAL113.Click
        tsm_KAL113.PerformClick()
    End Sub

    Private Sub tsm_KAL113_Click(sender As Object, e As EventArgs) Handles tsm_KAL113.Click
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim KAL113 As New KAL113

        KAL113.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KAL113.ShowDialog()

            KAL113.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            Dim strAlleDaten As String

            ' Endekennung rausfiltern und StackTrace-Informationen in Variable merken
            strAlleDaten = st.ToString.Replace(Chr(10), Chr(11))
            strAlleDaten = strAlleDaten.Replace(Chr(13), Chr(11))

            sf = st.GetFrame(st.FrameCount - 1)
            'Ausgabe der letzten Zeile
            Dim Fehler As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Clearing the tooltip on leave makes MouseEnter rebuild it from the current BAUAKTE_PROJEKT.
    ''' </summary>
    Private Sub tsm_EXCEL_MouseLeave(sender As Object, e As EventArgs) Handles tsm_EXCEL.MouseLeave
        tsm_EXCEL.ToolTipText = ""
    End Sub

    Private Sub tsb_EXPORT_Click(sender As Object, e As EventArgs) Handles tsb_EXPORT.Click
        tsm_EXCEL.PerformClick()
    End Sub

    ''' <summary>
    ''' With no format chosen, Excel is used by default.
    ''' </summary>
    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        ' Without a Bauakte project the export runs directly. Otherwise the answer decides: 1
        ' exports and stores the result in the project, 2 only exports, and any other value, such
        ' as Abbruch, cancels.
        If BAUAKTE_PROJEKT = "" Then
            L_EXCEL("")
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die Kalkulation zusätzlich in der Bauakte gespeichert werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", BAUAKTE_PROJEKT)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Nein")
            PutItemID(ASKText, "B2", "Abbruch")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            Call ASK()

            If DollarStatus = 1 Then    ' JA
                L_EXCEL(BAUAKTE_PROJEKT)
            ElseIf DollarStatus = 2 Then    ' Nein
                L_EXCEL("")
            Else    ' Abbruch
                Exit Sub
            End If
        End If
    End Sub

End Class
