' Stores and restores per-user settings of the project search form in the KAVOR table, and handles
' the form's keys and menu items. Each KAVOR row is found by PROGRAMM and BENUTZER and holds its
' settings as named entries in the DRVOR text, read with GetItemID and written with PutItemID.
' L_HOLE_REF and L_SETZE_REF load and save ten reference project captions under the fixed program
' key KABEK218. L_SETZE_VG saves window bounds and menu options under the form's own name. All
' three share daKAVOR and dtKAVOR and rebind the adapter on every call, so the last one run
' decides which row Update writes. L_ENDE saves the options before it closes the connections and
' the form.
Imports System.Data.Odbc
Imports BAR.BAR_Allgemein
Imports GL

Partial Public Class PRSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Loads the KABEK218 row for the current user into the ten B_REF buttons and creates that row
    ''' if it is missing. L_SETZE_REF relies on this: it reads Rows(0) without checking, so this
    ''' method must have run first.
    ''' </summary>
    Private Sub L_HOLE_REF()

        Dim myCmd As New OdbcCommand
        myCmd.Parameters.Clear()

        Try

            With myCmd

                .Parameters.Clear()
                .Connection = cnnPGMKAIBS

                ' The same query shape is used by all three KAVOR methods. Only the PROGRAMM value
                ' differs: KABEK218 here and in L_SETZE_REF, Me.Name in L_SETZE_VG.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABEK218"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text

                ' The adapter's select command is replaced, so any later Update through daKAVOR
                ' works against the row loaded here until another method rebinds it.
                daKAVOR.SelectCommand = myCmd
                dtKAVOR.Clear()
                ' dtKAVOR is replaced by a fresh table before Fill, so columns and rows come only
                ' from this query.
                dtKAVOR = New DataTable()
                daKAVOR.Fill(dtKAVOR)
                Dim cb = New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cb.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
                Dim tmpString = ""
                ' No row for this program and user yet. A row is seeded with ten empty Projekt_n
                ' entries and written at once, so every Projekt key exists for GetItemID below and
                ' for L_SETZE_REF.
                If dtKAVOR.Rows.Count = 0 Then

                    Dim drKVHER As DataRow = dtKAVOR.NewRow()
                    PutItemID(tmpString, "Projekt_0", "")
                    PutItemID(tmpString, "Projekt_1", "")
                    PutItemID(tmpString, "Projekt_2", "")
                    PutItemID(tmpString, "Projekt_3", "")
                    PutItemID(tmpString, "Projekt_4", "")
                    PutItemID(tmpString, "Projekt_5", "")
                    PutItemID(tmpString, "Projekt_6", "")
                    PutItemID(tmpString, "Projekt_7", "")
                    PutItemID(tmpString, "Projekt_8", "")
                    PutItemID(tmpString, "Projekt_9", "")
                    drKVHER("DRVOR") = tmpString
                    drKVHER("PROGRAMM") = "KABEK218"
                    drKVHER("BENUTZER") = AppVar.BENUTZER
                    dtKAVOR.Rows.Add(drKVHER)
                    ' Update sends the added row as an INSERT through the generated InsertCommand.
                    daKAVOR.Update(dtKAVOR)
                Else
                    ' DRVOR of the first matching row is used. If several rows match, the others
                    ' are ignored.
                    tmpString = dtKAVOR.Rows(0)("DRVOR")
                End If

                ' A blank or whitespace-only entry shows the placeholder caption
                ' "Referenzprojekt". L_SETZE_REF maps that caption back to an empty entry, so a
                ' round trip leaves unset slots empty. For example, Projekt_3 = " P-17 " shows
                ' "P-17" on B_REF3.
                If iBSStr(GetItemID(tmpString, "Projekt_0")).Trim = "" Then
                    B_REF0.Text = "Referenzprojekt"
                Else
                    B_REF0.Text = iBSStr(GetItemID(tmpString, "Projekt_0")).Trim
                End If

                If iBSStr(GetItemID(tmpString, "Projekt_1")).Trim = "" Then
                    B_REF1.Text = "Referenzprojekt"
                Else
                    B_REF1.Text = iBSStr(GetItemID(tmpString, "Projekt_1")).Trim
                End If

                If iBSStr(GetItemID(tmpString, "Projekt_2")).Trim = "" Then
                    B_REF2.Text = "Referenzprojekt"
                Else
                    B_REF2.Text = iBSStr(GetItemID(tmpString, "Projekt_2")).Trim
                End If

                If iBSStr(GetItemID(tmpString, "Projekt_3")).Trim = "" Then
                    B_REF3.Text = "Referenzprojekt"
                Else
                    B_REF3.Text = iBSStr(GetItemID(tmpString, "Projekt_3")).Trim
                End If

                If iBSStr(GetItemID(tmpString, "Projekt_4")).Trim = "" Then
                    B_REF4.Text = "Referenzprojekt"
                Else
                    B_REF4.Text = iBSStr(GetItemID(tmpString, "Projekt_4")).Trim
                End If

                If iBSStr(GetItemID(tmpString, "Projekt_5")).Trim = "" Then
                    B_REF5.Text = "Referenzprojekt"
                Else
                    B_REF5.Text = iBSStr(GetItemID(tmpString, "Projekt_5")).Trim
                End If

                If iBSStr(GetItemID(tmpString, "Projekt_6")).Trim = "" Then
                    B_REF6.Text = "Referenzprojekt"
                Else
                    B_REF6.Text = iBSStr(GetItemID(tmpString, "Projekt_6")).Trim
                End If

                If iBSStr(GetItemID(tmpString, "Projekt_7")).Trim = "" Then
                    B_REF7.Text = "Referenzprojekt"
                Else
                    B_REF7.Text = iBSStr(GetItemID(tmpString, "Projekt_7")).Trim
                End If

                If iBSStr(GetItemID(tmpString, "Projekt_8")).Trim = "" Then
                    B_REF8.Text = "Referenzprojekt"
                Else
                    B_REF8.Text = iBSStr(GetItemID(tmpString, "Projekt_8")).Trim
                End If

                If iBSStr(GetItemID(tmpString, "Projekt_9")).Trim = "" Then
                    B_REF9.Text = "Referenzprojekt"
                Else
                    B_REF9.Text = iBSStr(GetItemID(tmpString, "Projekt_9")).Trim
                End If

            End With

        Catch ex As Exception
            ' Any failure in loading, seeding or captioning is reported through Fehlermeldung. The
            ' buttons already set keep their new text, and the rest keep their old text.
            Dim neu As New Fehlermeldung(New StackTrace(), ex, False)
        Finally
            myCmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Saves window state, bounds and menu options into the row whose PROGRAMM is this form's name.
    ''' It only updates that row: if none exists, Rows(0) throws, the error is reported at the catch
    ''' and nothing is saved.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim myCmd As New OdbcCommand
        myCmd.Parameters.Clear()

        Try

            With myCmd

                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text

                daKAVOR.SelectCommand = myCmd
                dtKAVOR.Clear()
                ' dtKAVOR is cleared and refilled, not replaced as in L_HOLE_REF, so its existing
                ' columns are kept.
                daKAVOR.Fill(dtKAVOR)
                Dim cb = New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cb.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
                Dim KAVOR As String = ""

                ' The current DRVOR text is read first, so every entry not rewritten below keeps
                ' its stored value.
                KAVOR = dtKAVOR.Rows(0)("DRVOR")
                Dim drKAVOR As DataRow = dtKAVOR.Rows(0)

                If Me.WindowState = FormWindowState.Maximized Then
                    ' MERKER_MAX records whether the window was maximized, independent of the
                    ' bounds written below.
                    PutItemID(KAVOR, "MERKER_MAX", "T")
                Else
                    PutItemID(KAVOR, "MERKER_MAX", "F")
                End If
                ' When the form is maximized, Location, Width and Height are the maximized bounds,
                ' so those are what gets stored. A minimized window keeps the saved position and size.
                If Me.WindowState <> FormWindowState.Minimized Then
                    PutItemID(KAVOR, "X_POS", Me.Location.X)
                    PutItemID(KAVOR, "Y_POS", Me.Location.Y)
                    PutItemID(KAVOR, "ME_X", Me.Width)
                    PutItemID(KAVOR, "ME_Y", Me.Height)
                End If

                If tsm_SCHRIST.Checked = True Then
                    PutItemID(KAVOR, "tsm_SCHRIST", "T")
                Else
                    PutItemID(KAVOR, "tsm_SCHRIST", "F")
                End If

                If tsm_QUER.Checked = True Then
                    PutItemID(KAVOR, "PDF_QUER", "T")
                Else
                    PutItemID(KAVOR, "PDF_QUER", "F")
                End If

                ' The grade entries form a cascade: the first checked item among tsm_09 to tsm_12
                ' wins. If none of them is checked, "8" is stored, so tsm_08 is never read here.
                ' For example, with tsm_11 checked GRAD becomes "11", and with only tsm_08 checked
                ' it becomes "8".
                If tsm_09.Checked = True Then
                    PutItemID(KAVOR, "GRAD", "9")
                Else
                    If tsm_10.Checked = True Then
                        PutItemID(KAVOR, "GRAD", "10")
                    Else
                        If tsm_11.Checked = True Then
                            PutItemID(KAVOR, "GRAD", "11")
                        Else
                            If tsm_12.Checked = True Then
                                PutItemID(KAVOR, "GRAD", "12")
                            Else
                                PutItemID(KAVOR, "GRAD", "8")
                            End If
                        End If
                    End If
                End If

                ' If the active row's height cannot be read, the exception is swallowed, PRANZ_ZH
                ' keeps its stored value and saving goes on with the remaining entries.
                Try
                    PutItemID(KAVOR, "PRANZ_ZH", iBSInt(PRANZ.ActiveRow.Height))
                Catch ex As Exception

                End Try

                If tsm_TT.Checked = True Then
                    PutItemID(KAVOR, "tsm_TT", "T")
                Else
                    PutItemID(KAVOR, "tsm_TT", "F")
                End If

                If tsm_EXART_EXCEL.Checked = True Then
                    PutItemID(KAVOR, "EXART_EXCEL", "T")
                Else
                    PutItemID(KAVOR, "EXART_EXCEL", "F")
                End If

                If tsm_SW.Checked = True Then
                    PutItemID(KAVOR, "SCHWARZ_WEISS", "T")
                Else
                    PutItemID(KAVOR, "SCHWARZ_WEISS", "F")
                End If

                If tsm_EXART_PDF.Checked = True Then
                    PutItemID(KAVOR, "EXART_PDF", "T")
                Else
                    PutItemID(KAVOR, "EXART_PDF", "F")
                End If

                If tsm_STATUS.Checked = True Then
                    PutItemID(KAVOR, "STATUS", "T")
                Else
                    PutItemID(KAVOR, "STATUS", "F")
                End If

                If tsm_KUBEZ1.Checked = True Then
                    PutItemID(KAVOR, "KUBEZ1", "T")
                Else
                    PutItemID(KAVOR, "KUBEZ1", "F")
                End If

                If tsm_KUBEZ2.Checked = True Then
                    PutItemID(KAVOR, "KUBEZ2", "T")
                Else
                    PutItemID(KAVOR, "KUBEZ2", "F")
                End If

                If tsm_KUBEZ3.Checked = True Then
                    PutItemID(KAVOR, "KUBEZ3", "T")
                Else
                    PutItemID(KAVOR, "KUBEZ3", "F")
                End If

                ' The builder-owner menu item is stored under the key NAME1, not under its own
                ' name. Code that reads this setting back must use NAME1.
                If tsm_BAUHERR.Checked = True Then
                    PutItemID(KAVOR, "NAME1", "T")
                Else
                    PutItemID(KAVOR, "NAME1", "F")
                End If

                If tsm_KALKULATOR.Checked = True Then
                    PutItemID(KAVOR, "KALKULATOR", "T")
                Else
                    PutItemID(KAVOR, "KALKULATOR", "F")
                End If

                If tsm_SUBMISSION.Checked = True Then
                    PutItemID(KAVOR, "SUBMISSION", "T")
                Else
                    PutItemID(KAVOR, "SUBMISSION", "F")
                End If

                If tsm_KALKULIERT.Checked = True Then
                    PutItemID(KAVOR, "KALKULIERT", "T")
                Else
                    PutItemID(KAVOR, "KALKULIERT", "F")
                End If

                If tsm_BAULEITER.Checked = True Then
                    PutItemID(KAVOR, "BAULEITER", "T")
                Else
                    PutItemID(KAVOR, "BAULEITER", "F")
                End If

                If tsm_PLANER.Checked = True Then
                    PutItemID(KAVOR, "PLANER", "T")
                Else
                    PutItemID(KAVOR, "PLANER", "F")
                End If

                ' PROGRAMM and BENUTZER are written back with the values the row was selected by,
                ' so the key columns stay unchanged for the generated UpdateCommand.
                drKAVOR("DRVOR") = KAVOR
                drKAVOR("PROGRAMM") = Me.Name
                drKAVOR("BENUTZER") = AppVar.BENUTZER
                daKAVOR.Update(dtKAVOR)

            End With

        Catch ex As Exception
            ' Errors during saving are reported and the method returns. The Finally block still
            ' disposes the command.
            Dim neu As New Fehlermeldung(New StackTrace(), ex, False)
            Exit Sub
        Finally
            myCmd.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' Writes the ten B_REF captions back into the existing KABEK218 row. The row must already
    ''' exist, which L_HOLE_REF ensures.
    ''' </summary>
    Private Sub L_SETZE_REF()

        Dim myCmd As New OdbcCommand
        myCmd.Parameters.Clear()

        Try

            With myCmd

                .Connection = cnnPGMKAIBS

                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABEK218"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text

                daKAVOR.SelectCommand = myCmd
                dtKAVOR.Clear()

                daKAVOR.Fill(dtKAVOR)
                Dim cb = New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cb.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
                Dim KAVOR As String = ""

                KAVOR = dtKAVOR.Rows(0)("DRVOR")
                Dim drKAVOR As DataRow = dtKAVOR.Rows(0)

                ' The placeholder caption is stored as an empty entry, mirroring L_HOLE_REF. Any
                ' other text, including an empty caption, is stored as it stands.
                If B_REF0.Text = "Referenzprojekt" Then
                    PutItemID(KAVOR, "Projekt_0", "")
                Else
                    PutItemID(KAVOR, "Projekt_0", B_REF0.Text)
                End If

                If B_REF1.Text = "Referenzprojekt" Then
                    PutItemID(KAVOR, "Projekt_1", "")
                Else
                    PutItemID(KAVOR, "Projekt_1", B_REF1.Text)
                End If

                If B_REF2.Text = "Referenzprojekt" Then
                    PutItemID(KAVOR, "Projekt_2", "")
                Else
                    PutItemID(KAVOR, "Projekt_2", B_REF2.Text)
                End If

                If B_REF3.Text = "Referenzprojekt" Then
                    PutItemID(KAVOR, "Projekt_3", "")
                Else
                    PutItemID(KAVOR, "Projekt_3", B_REF3.Text)
                End If

                If B_REF4.Text = "Referenzprojekt" Then
                    PutItemID(KAVOR, "Projekt_4", "")
                Else
                    PutItemID(KAVOR, "Projekt_4", B_REF4.Text)
                End If

                If B_REF5.Text = "Referenzprojekt" Then
                    PutItemID(KAVOR, "Projekt_5", "")
                Else
                    PutItemID(KAVOR, "Projekt_5", B_REF5.Text)
                End If

                If B_REF6.Text = "Referenzprojekt" Then
                    PutItemID(KAVOR, "Projekt_6", "")
                Else
                    PutItemID(KAVOR, "Projekt_6", B_REF6.Text)
                End If

                If B_REF7.Text = "Referenzprojekt" Then
                    PutItemID(KAVOR, "Projekt_7", "")
                Else
                    PutItemID(KAVOR, "Projekt_7", B_REF7.Text)
                End If

                If B_REF8.Text = "Referenzprojekt" Then
                    PutItemID(KAVOR, "Projekt_8", "")
                Else
                    PutItemID(KAVOR, "Projekt_8", B_REF8.Text)
                End If

                If B_REF9.Text = "Referenzprojekt" Then
                    PutItemID(KAVOR, "Projekt_9", "")
                Else
                    PutItemID(KAVOR, "Projekt_9", B_REF9.Text)
                End If

                drKAVOR("DRVOR") = KAVOR
                drKAVOR("PROGRAMM") = "KABEK218"
                drKAVOR("BENUTZER") = AppVar.BENUTZER
                ' Update writes the modified row through the UpdateCommand built from this
                ' method's select command.
                daKAVOR.Update(dtKAVOR)

            End With

        Catch ex As Exception
            Dim neu As New Fehlermeldung(New StackTrace(), ex, False)
            Exit Sub
        Finally
            myCmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Closes the form. F7 is briefly recolored twice as visible feedback, and the options are
    ''' saved in between.
    ''' </summary>
    Private Sub L_ENDE()

        ' Refresh repaints at once, so the changed button color is visible during the 200 ms
        ' Sleep, which blocks the UI thread.
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F7.BackColor = F7_FARBE_H
        Me.Refresh()
        L_SETZE_VG()

        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Modal Then MyBase.Dispose() '2 FORMS-MULTI-THREADS.EXE-FEHLERMELDUNG
        ' Both ODBC connections are closed here, after the save, and before the form itself is
        ' closed.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F7.BackColor = F7_FARBE_H
        Me.Refresh()
        MyBase.Close()

    End Sub

    Private Sub PRSUCH_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub

    Private Sub PRSUCH_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
    End Sub

    Private Sub PRSUCH_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
    End Sub

    ''' <summary>
    ''' Translation runs after L_START, so controls L_START sets up are already in place when
    ''' iBSTranslateControl visits them.
    ''' </summary>
    Private Sub PRSUCH_Load(sender As Object, e As EventArgs) Handles Me.Load
        L_START()
        iBSTranslate.iBSTranslateControl(Me)
    End Sub

#Region "VARIABLEN"

    Dim Me_Text As String = "Suchen nach Projekten [10.02.2023]"
    ''' <summary>
    ''' AppVar.BENUTZER supplies the user key for every KAVOR query and every row written.
    ''' </summary>
    Dim AppVar As AppVariable = New AppVariable
    Dim AppFarbe As New AppFarben
    Private cnnPGMDBIBS As New OdbcConnection

    ''' <summary>
    ''' Connection used for all KAVOR reads and writes in this file. L_ENDE closes it.
    ''' </summary>
    Private cnnPGMKAIBS As New OdbcConnection

    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0
    Dim HITS As Integer = 0

    ''' <summary>
    ''' Shared by L_HOLE_REF, L_SETZE_VG and L_SETZE_REF. Each call rebinds the select command and
    ''' rebuilds the insert, update and delete commands before using it.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Private daKABPRO As New OdbcDataAdapter
    Private dtKABPRO As New DataTable

    Private daKASPST As New Odbc.OdbcDataAdapter
    Private dtKASPST As New DataTable
    Private StartMerker As Boolean = True
    Private FehlerProtokoll As Boolean = False

    ''' <summary>
    ''' Default row height of 25, kept in this field, separate from the PRANZ_ZH entry saved in
    ''' L_SETZE_VG.
    ''' </summary>
    Private pranz_zh As Integer = 25
    Private pr_gruppe As String = ""


#End Region

#Region "New"
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' F2 and F7 click their buttons, and Escape also clicks F7, so Escape closes the form through
    ''' L_ENDE. Returning True marks the key as handled. Any other key goes to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        If keyData = Keys.F2 Then
            F2.Focus()
            F2.PerformClick()
            Return True
        End If
        If keyData = Keys.F7 Then
            F7.Focus()
            F7.PerformClick()
            Return True
        End If
        If keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Return is turned into a Tab only when the message's LParam equals the constant checked here.
    ''' Any other Return, and every other key, goes to the base handler unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As Keys) As Boolean
        If keyData = Keys.Return Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

    ''' <summary>
    ''' Pressing the mouse on F7 already raises its Click, so closing starts on button press rather
    ''' than on release.
    ''' </summary>
    Private Sub F7_MouseDown(sender As Object, e As MouseEventArgs) Handles F7.MouseDown
        F7.PerformClick()
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        L_ENDE()
    End Sub

    ''' <summary>
    ''' The five grade items act as one radio group. If the clicked item reads unchecked here, it is
    ''' set back to checked and the menu reopened without a reload, so the group keeps one
    ''' selection. Otherwise the other four are cleared and L_PR_LIST runs with the new grade.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = False Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_PR_LIST()

        ' Both dropdowns are reopened after the click, so the menu stays open for further option
        ' changes.
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08_Click, with tsm_09 as the selected item.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = False Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_PR_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08_Click, with tsm_10 as the selected item.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = False Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_PR_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08_Click, with tsm_11 as the selected item.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = False Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False

        L_PR_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08_Click, with tsm_12 as the selected item.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = False Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False

        L_PR_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The export caption is refreshed from the two export-type flags each time the pointer enters
    ''' the menu. With both flags set it reads Excel+PDF. With neither set, the caption from the
    ''' last refresh stays.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        Else
            If tsm_EXART_PDF.Checked = True Then
                tsm_EXCEL.Text = "Export --> PDF"
            Else
                If tsm_EXART_EXCEL.Checked = True Then
                    tsm_EXCEL.Text = "Export --> Excel"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The menu entry only forwards to B_EXCEL, so the export logic lives in that button's Click
    ''' handler.
    ''' </summary>
    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        B_EXCEL.PerformClick()
    End Sub

End Class
