' Part of the KABSK210 form: it handles startup, shutdown, keyboard shortcuts, the toolbar and
' menu clicks, and the export choice. Load runs L_START and then translates the controls. On
' closing, L_SETZE_VG saves the window geometry, splitter positions, grid row height and menu
' options into the user's KAVOR row, and then both ODBC connections are closed. Several menu items
' only set the p_sort field before calling L_OZ_LIST, so that call sees the new mode.
' BAUAKTE_PROJEKT decides whether exporting first asks about the Bauakte and whether L_EXCEL gets
' the project or an empty string.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Vizelia.ZUGFeRD.Profiles
Imports GL

Partial Public Class KABSK210
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Me_Text As String = "210 Schnellkalkulation [11.03.2024]"

    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben
    ''' <summary>
    ''' Both connections are closed in L_ENDE and in FormClosed, and L_SETZE_VG reads and writes
    ''' KAVOR through cnnPGMKAIBS.
    ''' </summary>
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    Private cnnPGMKAIBS As New Odbc.OdbcConnection
    Private x_pos As Integer = 0
    Private y_pos As Integer = 0
    Private HITS As Integer = 0

    ''' <summary>
    ''' daKAVOR and dtKAVOR hold the single KAVOR row of this program and user that L_SETZE_VG
    ''' rewrites.
    ''' </summary>
    Private daKAVOR As New Odbc.OdbcDataAdapter
    Private dtKAVOR As New DataTable
    Private daKASPOA As New Odbc.OdbcDataAdapter
    Private dtKASPOA As New DataTable
    Private daKABPRO As New Odbc.OdbcDataAdapter
    Private dtKABPRO As New DataTable
    Private daKABPRZ As New Odbc.OdbcDataAdapter
    Private dtKABPRZ As New DataTable
    Private cbKABPRZ As New Odbc.OdbcCommandBuilder
    Private daKABPOS As New Odbc.OdbcDataAdapter
    Private dtKABPOS As New DataTable
    Private daKABPOS1 As New Odbc.OdbcDataAdapter
    Private dtKABPOS1 As New DataTable

    ''' <summary>
    ''' Starts True, and tsm_NORM_Click does nothing while it is still True.
    ''' </summary>
    Private StartMerker As Boolean = True
    Private nichts_machen As Boolean = False
    Private p_sort As String = ""
    Private BAUAKTE_PROJEKT As String = ""
    Private sum_lv As Decimal = 0
    ''' <summary>
    ''' 25 is the same row height that tsm_NORM_Click restores.
    ''' </summary>
    Private ozanz_zh As Integer = 25

    Private RTF_ARIAL_09 As Boolean = False
    Private RTF_ARIAL_10 As Boolean = False
    Private RTF_ARIAL_11 As Boolean = False
    Private RTF_ARIAL_12 As Boolean = False
    Private RTF_COURIER_09 As Boolean = False
    Private RTF_COURIER_10 As Boolean = False
    Private RTF_COURIER_11 As Boolean = False
    Private RTF_COURIER_12 As Boolean = False

    Private dtPROTO As New DataTable
    Private drPROTO As DataRow = dtPROTO.NewRow
    Private dzPROTO As Integer = 0

#Region "Datenbank lesen und schreiben"
    ''' <summary>
    ''' Saves the current layout and options into the DRVOR column of this program's and this user's
    ''' KAVOR row and writes the row back. Each setting goes into the DRVOR string under its own
    ''' key. Boolean options are stored as "T" or "F".
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdLES As New Odbc.OdbcCommand
        cmdLES.Parameters.Clear()
        Try
            With cmdLES
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            With daKAVOR
                .SelectCommand = cmdLES
                dtKAVOR.Clear()
                .Fill(dtKAVOR)
                ' The command builder creates the insert, update and delete commands from the
                ' select, so daKAVOR.Update at the end can write the changed row back.
                Dim objCB As New Odbc.OdbcCommandBuilder(daKAVOR)
                .InsertCommand = objCB.GetInsertCommand(True)
                .UpdateCommand = objCB.GetUpdateCommand(True)
                .DeleteCommand = objCB.GetDeleteCommand(True)
            End With
            With dtKAVOR
                Dim DRVOR As String = ""
                ' If the query returns no row, Rows(0) throws, the catch below handles it, and
                ' nothing is saved.
                DRVOR = .Rows(0).Item("DRVOR")
                With .Rows(0)
                    If Me.WindowState = FormWindowState.Maximized Then
                        PutItemID(DRVOR, "MERKER_MAX", "T")
                    Else
                        PutItemID(DRVOR, "MERKER_MAX", "F")
                    End If

                    PutItemID(DRVOR, "X_POS", Location.X)
                    PutItemID(DRVOR, "Y_POS", Location.Y)

                    PutItemID(DRVOR, "ME_X", Width)
                    PutItemID(DRVOR, "ME_Y", Height)

                    Dim splitter_position As Integer = 0
                    splitter_position = SPLITTER_VER.SplitterDistance
                    PutItemID(DRVOR, "SPLITTER_VER", splitter_position)

                    splitter_position = SPLITTER_HOR.SplitterDistance
                    PutItemID(DRVOR, "SPLITTER_HOR", splitter_position)

                    ' With no active row in OZANZ, the height read throws and is ignored, so the
                    ' OZANZ_ZH key keeps its previous value.
                    Try
                        PutItemID(DRVOR, "OZANZ_ZH", iBSInt(OZANZ.ActiveRow.Height))
                    Catch ex As Exception
                    End Try

                    If tsm_SCHRIST.Checked Then
                        PutItemID(DRVOR, "tsm_SCHRIST", "T")
                    Else
                        PutItemID(DRVOR, "tsm_SCHRIST", "F")
                    End If

                    If tsm_TON.Checked Then
                        PutItemID(DRVOR, "tsm_TON", "T")
                    Else
                        PutItemID(DRVOR, "tsm_TON", "F")
                    End If

                    If tsm_AUF.Checked Then
                        PutItemID(DRVOR, "tsm_AUF", "T")
                    Else
                        PutItemID(DRVOR, "tsm_AUF", "F")
                    End If

                    ' The keys Mit_EPF, SCHWARZ_WEISS and PDF_QUER differ from their control
                    ' names, so any code reading them back must use these keys.
                    If tsm_EPF.Checked Then
                        PutItemID(DRVOR, "Mit_EPF", "T")
                    Else
                        PutItemID(DRVOR, "Mit_EPF", "F")
                    End If

                    If tsm_TT.Checked Then
                        PutItemID(DRVOR, "tsm_TT", "T")
                    Else
                        PutItemID(DRVOR, "tsm_TT", "F")
                    End If

                    If tsm_EXART_EXCEL.Checked Then
                        PutItemID(DRVOR, "EXART_EXCEL", "T")
                    Else
                        PutItemID(DRVOR, "EXART_EXCEL", "F")
                    End If

                    If tsm_EXART_PDF.Checked Then
                        PutItemID(DRVOR, "EXART_PDF", "T")
                    Else
                        PutItemID(DRVOR, "EXART_PDF", "F")
                    End If

                    If tsm_SW.Checked Then
                        PutItemID(DRVOR, "SCHWARZ_WEISS", "T")
                    Else
                        PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                    End If

                    If tsm_QUER.Checked Then
                        PutItemID(DRVOR, "PDF_QUER", "T")
                    Else
                        PutItemID(DRVOR, "PDF_QUER", "F")
                    End If

                    If tsm_MIT.Checked Then
                        PutItemID(DRVOR, "tsm_MIT", "T")
                    Else
                        PutItemID(DRVOR, "tsm_MIT", "F")
                    End If

                    If tsm_OHNE.Checked Then
                        PutItemID(DRVOR, "tsm_OHNE", "T")
                    Else
                        PutItemID(DRVOR, "tsm_OHNE", "F")
                    End If

                    ' The first checked size wins: with tsm_11 checked (and tsm_09 and tsm_10
                    ' not), GRAD becomes "11". With none of the four checked, it falls back to
                    ' "8".
                    If tsm_09.Checked Then
                        PutItemID(DRVOR, "GRAD", "9")
                    ElseIf tsm_10.Checked Then
                        PutItemID(DRVOR, "GRAD", "10")
                    ElseIf tsm_11.Checked Then
                        PutItemID(DRVOR, "GRAD", "11")
                    ElseIf tsm_12.Checked Then
                        PutItemID(DRVOR, "GRAD", "12")
                    Else
                        PutItemID(DRVOR, "GRAD", "8")
                    End If

                    ' The rebuilt DRVOR string is stored back in the row, together with the same
                    ' PROGRAMM and BENUTZER values used to select it.
                    .Item("DRVOR") = DRVOR
                    .Item("PROGRAMM") = Me.Name
                    .Item("BENUTZER") = AppVar.BENUTZER
                End With
                daKAVOR.Update(dtKAVOR)
            End With
        Catch ex As Exception
            ' The error goes to Fehlermeldung with the current stack trace, and the method returns
            ' without saving. The Finally block still disposes the command.
            Dim st As New StackTrace
            Dim meldung As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If cmdLES IsNot Nothing Then
                cmdLES.Dispose()
            End If
        End Try
    End Sub
#End Region
#Region "Ende"
    ''' <summary>
    ''' Shutdown started from the menu: it shows a status text, saves the settings, closes both
    ''' connections and then calls Close. Close raises FormClosed, which runs its own shutdown
    ''' steps.
    ''' </summary>
    Private Sub L_ENDE()
        iBS_SetStatusText("Programmende....[Setzen der Vorgaben]")
        Me.Refresh()
        L_SETZE_VG()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Close()
    End Sub
#End Region

    Private Sub KABSK210_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub KABSK210_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
    End Sub

    Private Sub KABSK210_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub KABSK210_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call L_START()

        'REM *** Alle Controls übersetzen ***
        Call iBSTranslateControl(Me)

    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Vorspannugng für die einzelnen Felder"

    ''' <summary>
    ''' F7 and Escape both click F7, which closes the form. F1, F2 and F8 click their buttons.
    ''' Returning True marks the key as handled, so the base class does not process it as well.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' A bare Control key press goes straight to the default handling.
        If keyData = System.Windows.Forms.Keys.Control Then
            Return MyBase.ProcessDialogKey(keyData)
        End If
        'VORBELEGUNG FUNKTIONSTASTEN
        If keyData = System.Windows.Forms.Keys.F7 Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        End If
        If keyData = System.Windows.Forms.Keys.F1 Then
            F1.Focus()
            F1.PerformClick()
            Return True
        End If
        If keyData = System.Windows.Forms.Keys.F2 Then
            F2.Focus()
            F2.PerformClick()
            Return True
        End If
        If keyData = System.Windows.Forms.Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Only an Enter message whose LParam equals this exact value is turned into a Tab. Any
        ' other Enter follows the default processing.
        If keyData = System.Windows.Forms.Keys.Enter Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region

#Region "Buttons unten"
    ''' <summary>
    ''' Briefly shows F7 in F7Farbe for 200 ms, then restores F7_FARBE_H and closes the form.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F7.BackColor = F7_FARBE_H
        Me.Refresh()
        Close()
    End Sub
#End Region

#Region "Symbolleiste oben"
    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        L_ENDE()
    End Sub

    Private Sub tsn_OHNE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsn_OHNE.Click
        ' Each of these handlers sets p_sort ("OHNE", "", "TEXTSUCHE" or "FEST") before calling
        ' L_OZ_LIST.
        p_sort = "OHNE"
        L_OZ_LIST()
    End Sub

    Private Sub tsn_ALLE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsn_ALLE.Click
        p_sort = ""
        L_OZ_LIST()
    End Sub

    Private Sub tsn_Textsuche_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsn_TEXT.LostFocus
        ' An empty search text does not start a search. Instead it builds an ASKText message with
        ' text lines T0 to T5, button labels B0 to B5 (only B0 is filled) and BI, resets
        ' DollarStatus and calls ASK.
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
            DollarStatus = 0
            Call ASK()
        Else
            p_sort = "TEXTSUCHE"
            L_OZ_LIST()
        End If

    End Sub

    Private Sub tsn_MIT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsn_MIT.Click
        p_sort = "FEST"
        L_OZ_LIST()
    End Sub

#End Region

    Private Sub KABSK210_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The save, sound, logout and connection-closing steps run only when "210" is not found in
        ' VerboteneVarianten.
        If VerboteneVarianten.IndexOf("210") < 0 Then
            If tsm_TON.Checked = True Then
                Call SOUND(TonProgrammEnde, 1000)
            End If
            F7.BackColor = F7Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H
            ' The settings are saved before the connections are closed, because L_SETZE_VG needs
            ' cnnPGMKAIBS.
            L_SETZE_VG()
            Call L_ABMELDEN(AppVar.BENUTZER)
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If
        ' Errors from disposing the form or from notifying AppVar.MENU are swallowed, so closing
        ' goes on. PGMEnde is called only for a non-modal form that has a menu.
        Try
            Me.Dispose()
            If Not Modal Then
                If Not AppVar.MENU Is Nothing Then
                    Call AppVar.MENU.PGMEnde(Name)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    'Buttons in die Symbolleiste
    Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        Call HardCopy(Me)
    End Sub

#Region "Menüstruktur"
    Private Sub tsm_ZEBRA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        L_OZ_LIST()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        Call RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EDITOR.Click
        Call EDITOR()
    End Sub

    Private Sub tsb_NORM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_NORM.Click

        ' Does nothing while StartMerker is still True.
        If StartMerker = True Then
            Exit Sub
        End If

        ' Resets the form to 1290 x 1000 at the top-left corner, with the horizontal splitter at
        ' 150, the vertical splitter at 900 and the active grid row at 25, and then saves these
        ' values at once.
        x_pos = 0
        y_pos = 0
        Me.Width = 1290
        Me.Height = 1000
        SPLITTER_HOR.SplitterDistance = 150
        SPLITTER_VER.SplitterDistance = 900
        Me.WindowState = FormWindowState.Normal
        SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
        If OZANZ.ActiveRow IsNot Nothing Then OZANZ.ActiveRow.Height = 25
        L_SETZE_VG()
    End Sub

    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        ' Reopens the options menu and its export-type submenu, so they stay open after the item
        ' has been toggled.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click

        ' The tooltip component follows the checked state of tsm_TT, and the options menu is
        ' reopened afterwards.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_FUNKTIONEN_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FUNKTIONEN.MouseEnter

        ' The export entry's label shows the chosen formats. If neither format is checked, the
        ' label is left as it was.
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

    Private Sub tsm_EXCEL_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.MouseEnter

        ' The tooltip names the Bauakte project only when BAUAKTE_PROJEKT is set. MouseLeave
        ' clears the tooltip again.
        If BAUAKTE_PROJEKT = "" Then
            tsm_EXCEL.ToolTipText = "Übergabe der Kalkulation nach Excel"
        Else
            tsm_EXCEL.ToolTipText = "Übernahme der Kalkulation nach Excel und in die Bauakte: " & BAUAKTE_PROJEKT
        End If

    End Sub

    Private Sub tsb_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub

    Private Sub tsm_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUICKY.Click

        ' Opens QUICKY as a modal dialog with this form's name and a display label, and disables
        ' this form while the dialog is open.
        Dim frmQUICKY As New QUICKY
        frmQUICKY.QUICKY_NAM = Me.Name
        frmQUICKY.QUICKY_BEZ = "210" & vbCrLf & "S c h n e l l k a l k u l a t i o n"
        frmQUICKY.ShowInTaskbar = False
        Try
            Me.Enabled = False
            frmQUICKY.AutoScroll = True
            frmQUICKY.ShowInTaskbar = False
            frmQUICKY.ShowDialog()
            frmQUICKY.Dispose()
        Catch ex As System.Exception
            Dim st As New StackTrace
            Dim meldung As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            ' The form is enabled again even if the dialog throws.
            Me.Enabled = True
        End Try

        ' When FolgeProgramm is set, this form closes through F7 after the dialog. Otherwise focus
        ' returns to the OZANZ grid.
        If FolgeProgramm = "" Then
            OZANZ.Focus()
        Else
            F7.PerformClick()
        End If

    End Sub

    Private Sub tsb_KAL250_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_KAL250.Click
        tsm_KAL250.PerformClick()
    End Sub

    Private Sub tsm_250_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL250.Click
        ' KAL250 and KAL113 are opened the same way: modal, not shown in the taskbar, with this
        ' form disabled until the dialog returns.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim frmKAL250 As New KAL250

        frmKAL250.ShowInTaskbar = False
        Try
            Me.Enabled = False
            frmKAL250.ShowDialog()
            frmKAL250.Dispose()
        Catch ex As System.Exception
            Dim st As New StackTrace
            Dim meldung As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
    End Sub

    Private Sub tsb_KAL113_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_KAL113.Click
        tsm_KAL113.PerformClick()
    End Sub

    Private Sub tsm_KAL113_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL113.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim frmKAL113 As New KAL113

        frmKAL113.ShowInTaskbar = False
        Try
            Me.Enabled = False
            frmKAL113.ShowDialog()
            frmKAL113.Dispose()
        Catch ex As System.Exception
            Dim st As New StackTrace
            Dim meldung As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
    End Sub

    Private Sub tsm_EXCEL_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.MouseLeave
        tsm_EXCEL.ToolTipText = ""
    End Sub

#End Region

    Private Sub tsb_EXPORT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EXPORT.Click
        tsm_EXCEL.PerformClick()
    End Sub

    Private Sub tsm_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.Click

        ' If neither export type is checked, Excel is chosen so the export has a format.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        ' Without a Bauakte project, the export runs at once with an empty project.
        If BAUAKTE_PROJEKT = "" Then
            Call L_EXCEL("")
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
            ' After ASK, DollarStatus 1 exports into the project, DollarStatus 2 exports without a
            ' project, and any other value returns without exporting.
            If DollarStatus = 1 Then
                Call L_EXCEL(BAUAKTE_PROJEKT)
            ElseIf DollarStatus = 2 Then
                Call L_EXCEL("")
            Else
                Exit Sub
            End If
        End If

    End Sub

End Class
