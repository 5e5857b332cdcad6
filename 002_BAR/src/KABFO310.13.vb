' A settings-and-shell part of the KABFO310 form. L_SETZE_VG stores window position, size,
' maximized state, splitter positions and four option check states as "T"/"F" items in the DRVOR
' text of one KAVOR row, keyed by form name and user. It runs on closing and after the "normal
' size" command. StartMerker stays true until the first Paint and blocks the layout and font
' handlers during setup. The remaining handlers launch tools or the KASFO080 dialog and highlight
' the F4, F7, F8 and F11 buttons on hover.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABFO310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Me_Text As String = "Formelaufruf [20.09.2018]"

    ' automatische Trennung
    '=============================================
    ' alle Signal-Variablen übernehmen:

    Public KABME310_REB As Boolean = True            ' Formelaufruf-Signal
    Public KABME310_BLATT As String = ""            ' Blattkopf
    Public KABME310_OZ As String = ""            ' Ortszusatz
    Public KABME310_ADRESSE As String = ""            ' Zuständiges Arbeitsamt
    Public KABME310_KZ As String = ""            ' Kennzahl
    Public KABME310_KOM_9 As String = ""            ' Simulationsergebnis
    Public KABME310_FAKTOR As String = ""            ' Stundenfaktor
    Public KABME310_TERM As String = ""            ' Betriebstermin
    ''' <summary>
    ''' Two decimal places are preset.
    ''' </summary>
    Public KABME310_NAKO As Integer = 2             ' Komma-Stellen voreingestellt
    Public KABME310_ADRBER As String = ""
    Public KABME310_IX As String = "0"           ' Ortsindexzahl
    Public KABME310_SME As Boolean = False           ' Simulationsberechnung

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben         ' Eigene Farben laden

    Dim cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection

    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim daKASFOR As New OdbcDataAdapter

    Dim dtKASFOR As New DataTable
    Dim daKABMED As New OdbcDataAdapter
    Dim dtKABMED As New DataTable
    Dim daKABMED1 As New OdbcDataAdapter
    Dim dtKABMED1 As New DataTable

    Dim dtFOR As New DataTable
    Dim dtREB As New DataTable

    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True
    Dim KeineTrigger As Boolean = False
    ''' <summary>
    ''' Cleared by the first Paint; while true, tsm_NORM_Click and tsm_SCHRIST_CheckedChanged return
    ''' at once, so check-state changes made during setup do not relayout the form or save settings.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim ebene As Integer = 1

    Dim nicht_da_oz As Boolean = True
    Dim nicht_da_no As Boolean = True
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim ka_gruppe As String = "A"
    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0
    ''' <summary>
    ''' Start at 100; tsm_NORM_Click sets both to 0 before placing the window.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    ''' <summary>
    ''' Created lazily by L_FETT and then shared by all four hover buttons.
    ''' </summary>
    Dim FettSchrift As Font = Nothing

    Dim dtMED As New DataTable

    ' nur, um es vorbesetzen zu können
    Dim ZielAdresse As String = ""

    ' automatische Trennung
    '=============================================
    ' gesonderte Variable:
    Dim AnzahlVariable As Integer = 0   ' wie viele Variable gibt es ?
    Dim MaxVariable As Integer = 0      ' alle prüfen
    Dim AdresseOrg As String = ""       ' um den Ursprung zu merken

    ''' <summary>
    ''' Reads this form's KAVOR row for the current user and updates the items inside its DRVOR text
    ''' with PutItemID, leaving other items in place. It then writes the row back through the
    ''' command builder's UPDATE.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmd As New OdbcCommand()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives its insert, update and delete commands from the SELECT assigned
            ' just above, so that command must be in place first.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim ITZ As String = ""
            ' Rows(0) needs an existing row for this form and user; with none, the exception goes
            ' to the Catch below and nothing is saved.
            ITZ = dtKAVOR.Rows(0).Item("DRVOR")

            With dtKAVOR.Rows(0)
                ' Flags are stored as "T" or "F". A maximized window is saved as a flag next to
                ' its maximized position and size, which the next start does not read.
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(ITZ, "MERKER_MAX", "T")
                Else
                    PutItemID(ITZ, "MERKER_MAX", "F")
                End If
                PutItemID(ITZ, "X_POS", CStr(Me.Location.X))
                PutItemID(ITZ, "Y_POS", CStr(Me.Location.Y))
                PutItemID(ITZ, "ME_X", CStr(Me.Width))
                PutItemID(ITZ, "ME_Y", CStr(Me.Height))
                If Me.tsm_SCHRIST.Checked = True Then
                    PutItemID(ITZ, "tsm_SCHRIST", "T")
                Else
                    PutItemID(ITZ, "tsm_SCHRIST", "F")
                End If
                If Me.tsm_NFE.Checked = True Then
                    PutItemID(ITZ, "tsm_NFE", "T")
                Else
                    PutItemID(ITZ, "tsm_NFE", "F")
                End If
                If Me.CB_REB.Checked = True Then
                    PutItemID(ITZ, "REB", "T")
                Else
                    PutItemID(ITZ, "REB", "F")
                End If
                If Me.tsm_TT.Checked = True Then
                    PutItemID(ITZ, "tsm_TT", "T")
                Else
                    PutItemID(ITZ, "tsm_TT", "F")
                End If

                Dim itm As Integer = 0
                itm = SPLITTER_FOR.SplitterDistance
                ' Splitter distances are stored as pixel counts in text form, e.g. "400" after
                ' tsm_NORM_Click.
                PutItemID(ITZ, "SPLITTER_FOR", CStr(itm))

                itm = 0
                itm = SPLITTER_VER.SplitterDistance
                PutItemID(ITZ, "SPLITTER_VER", CStr(itm))

                ' jetzt eben wieder rüberschreiben
                .Item("DRVOR") = ITZ
                ' The key columns get their own values again, so the row still matches the SELECT
                ' that loaded it.
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER
            End With

            ' Only the changed row is sent, as an UPDATE built by the command builder.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' The message is built as item pairs: text lines T0–T5 and button captions B0–B5, with
            ' only T0 and B0 filled. DollarStatus is reset to 0 before ASK() shows it.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der KABFO310")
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

            Exit Sub


        Finally
            ' Runs on both paths, including after the Exit Sub in the Catch.
            If Not (cmd Is Nothing) Then
                cmd.Dispose()
            End If

        End Try


    End Sub


    Private Sub KABFO310_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Refresh paints the F7 colour before Sleep blocks the UI thread for 100 ms; without it
        ' the flash would not be seen.
        Me.F7.BackColor = F7Farbe           ' Wird das OK bestätigt dann blau aufleuchten   20.06.2017
        Me.Refresh()                        ' vorher wird allerdings erst neu gezeichnet
        System.Threading.Thread.Sleep(100)
        Me.F7.BackColor = F7_FARBE_H

        ' Layout is saved while the form is still undisposed, because its sizes and control states
        ' are read here.
        L_SETZE_VG()

        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KABFO310_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABFO310_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub


    Private Sub KABFO310_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' Only the first Paint acts: it ends the startup phase and puts focus on FNR. Later paints
        ' do nothing.
        If StartMerker = True Then
            StartMerker = False
            Me.FNR.Focus()
        End If

    End Sub


    Sub New()

        ' Dieser Aufruf ist erforderlich für den Designer.
        InitializeComponent()

    End Sub

    Private Sub cnm218_Rechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
        ' Starts the programs directly by name, while tsb_CALC and tsb_EDITOR go through RECHNER
        ' and EDITOR.
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    Private Sub tsm_Fernwartung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_Fernwartung.Click
        ' Delegates to tsm_FAVI, so both menu entries share one path.
        Me.tsm_FAVI.PerformClick()
    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()       ' Aufruf des Standardrechners
    End Sub

    Private Sub tsb_EDITOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EDITOR.Click
        EDITOR()       ' Aufruf des Standardeditors
    End Sub


    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        ' Druck des Bildschirms auf einem Seitendrucker
        ' auf den ausdruck bezogen, echter Ausdruck auf Papier
        HardCopy(Me)
    End Sub

    Private Sub tsm_KASFO080_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KASFO080.Click

        Cursor.Current = Cursors.WaitCursor                     ' Mauszeiger 

        Dim FORM As New KASFO080 :                 FORM.ShowInTaskbar = False

        Try
            ' This form stays disabled while the modal dialog is open. Finally re-enables it, even
            ' after an error.
            Me.Enabled = False
            FORM.ShowDialog()
            FORM.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim meldung As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True

        End Try

        ' Runs only when the dialog returned without an exception, since the Catch leaves the
        ' method after Finally.
        L_HOLE_FO()

    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        ' Delegates to tsm_NORM, so the StartMerker guard and the save apply to the toolbar button
        ' too.
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker Then
            Exit Sub
        End If
        ' Example: the window is placed at (0,0) with a size of 750×900 and splitters at 400, 360
        ' and 150, and the result is saved at once.
        X_POS = 0
        Y_POS = 0
        ' Normalbildschirm
        Me.Width = 750
        Me.Height = 900

        SPLITTER_FOR.SplitterDistance = 400
        SPLITTER_VER.SplitterDistance = 360
        SPLITTER_HOU.SplitterDistance = 150

        ' Leaves the maximized state before SetDesktopBounds, so the bounds apply to a normal
        ' window.
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        L_SETZE_VG()
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click

        ' Tooltips follow the check state. ShowDropDown reopens the options menu after the click
        ' has closed it, so several options can be toggled in a row.
        If tsm_TT.Checked = True Then UTOOLTIP.Enabled = True Else UTOOLTIP.Enabled = False
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_NFE_Click(sender As Object, e As EventArgs) Handles tsm_NFE.Click
        ' Only the check state changes here; L_SETZE_VG saves it as tsm_NFE.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' CheckedChanged also fires when the check is set in code during startup, so the guard
        ' keeps L_SCHRIST from running then.
        If StartMerker Then
            Exit Sub
        End If
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Function L_FETT() As Font
        ' Bold 8-point font in family FTAfx, built once and reused on each hover.
        If FettSchrift Is Nothing Then FettSchrift = New Font(FTAfx, 8, FontStyle.Bold)
        Return FettSchrift
    End Function

    Private Sub F4_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F4.MouseEnter
        ' Hover highlight: colour FTAbs, bold font and focus. MouseLeave restores FTAbi and FTAf0.
        ' F7, F8 and F11 repeat this pattern.
        F4.ForeColor = FTAbs
        F4.Font = L_FETT()
        F4.Focus()
    End Sub

    Private Sub F4_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F4.MouseLeave
        F4.ForeColor = FTAbi
        F4.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = L_FETT()
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = L_FETT()
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    Private Sub F11_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = L_FETT()
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub

End Class
