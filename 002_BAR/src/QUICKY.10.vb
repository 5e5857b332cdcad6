' A quick-launch window for program favourites. Function keys move focus between the PFANZ, PMANZ,
' PVANZ and FOLGE grids, and the F8 path runs L_FOLGE. Toolbar handlers store a program name in
' the shared FolgeProgramm and then call L_ENDE, which matches that name to a form and opens it,
' either modeless or as a modal dialog. The form runs in two modes. When it is shown modally,
' confirming with F8 calls L_SETZE_PF and L_SETZE_VG and closes the window, and L_ENDE opens
' nothing. State shared between handlers is kept in fields such as PFANZAktuell, StartMerker and
' F8MausGedrueckt.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports GL
Imports GL.GLModule
Imports VB = Microsoft.VisualBasic

Partial Public Class QUICKY
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen"
    Dim Me_Text As String = "Programmfavoriten [26.01.2021]"

    Friend WithEvents daKABPRO As New OdbcDataAdapter           'DatenAdapter
    ''' <summary>
    ''' The Shown handler reads only the first row of this table, for the NUMMER and KUBEZ1 columns
    ''' of the title line. If the table is empty, that lookup throws, and the handler swallows the
    ''' error.
    ''' </summary>
    Friend WithEvents dtKABPRO As New DataTable                 'DatenTabelle 

    'zusätzliche dafür erforderliche Einträge
    Private AppVar As New AppVariable                           'Applikationsvariablen bereitsstellen
    Private AppFarbe As New AppFarben                           'Applikationsfarben bereitsstellen
    Friend WithEvents cnnPGMDBIBS As New OdbcConnection
    Friend WithEvents cnnPGMKAIBS As New OdbcConnection
    'VORGABEN
    Friend WithEvents daKAVOR As New OdbcDataAdapter            'DatenAdapter
    Friend WithEvents dtKAVOR As New DataTable                  'DatenTabelle 
    Friend WithEvents cbKAVOR As New OdbcCommandBuilder         'CommandBuilder
    'AUSWERTUNGEN
    Friend WithEvents daKAUSERZ As New OdbcDataAdapter          'DatenAdapter
    Friend WithEvents dtKAUSERZ As New DataTable                'DatenTabelle 
    Friend WithEvents cbKAUSERZ As New OdbcCommandBuilder       'CommandBuilder

    Public ProFav As New DataTable                              'DatenTabelle 
    Public BauFav As New DataTable                              'DatenTabelle für Favoriten der Bausteinvarianten

    'MENÜVARIABLEN
    Public x_pos As Integer = 0                                 'X - LINKS OBEN 
    Public y_pos As Integer = 0                                 'Y - LINKS OBEN 
    Public me_x As Integer = 0                                  'X - RECHTS UNTEN
    Public me_y As Integer = 0                                  'Y - RECHTS UNTEN

    Public PFANZ_ZH As Integer = 40
    Public PVANZ_ZH As Integer = 40

    '......................................................
    Public StartMerker As Boolean = True

    '......................................................

    Dim KuBez1 As String = ""

    Dim DRAG_NAM As String = ""
    Dim DRAG_BEZ As String = ""

    Dim GridShift As Integer = 0
    Dim PMANZ_PVANZ As Integer = 0
    ''' <summary>
    ''' Index of the PFANZ row that the Shown handler activates. An index at or beyond the row count
    ''' leaves every row inactive.
    ''' </summary>
    Dim PFANZAktuell As Integer = 0
    Dim NichtsMachen As Boolean = False
    ''' <summary>
    ''' Set by the F8 mouse-down handler when the button still holds mouse capture after its own
    ''' PerformClick. F8_Click then skips exactly one Click and clears the flag.
    ''' </summary>
    Dim F8MausGedrueckt As Boolean = False

    Dim FM_KAL As Boolean = True
    Dim FM_AUS As Boolean = True
    Dim FM_MAS As Boolean = True
    Dim FM_ALF As Boolean = True

    Dim PROFAV_KUBEZ2 As Boolean = False
    Dim PROFAV_KUBEZ3 As Boolean = False
    Dim PROFAV_KUERZEL As Boolean = False
#End Region

    Public Sub New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Focus goes to the grid whose view menu item is checked, tested in the order PFANZ, PMANZ,
    ''' FOLGE, so only the first checked item counts. After that, the title line is built from
    ''' dtKABPRO, PR_FIRMA and the user name and passed to L_ANI.
    ''' </summary>
    Private Sub KAL603_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        '...Programmfavoriten.............................................................
        'EventHandler: Anzeige des Programm-Titels bei Shown()
        '................................................................................
        If tsm_PFANZ.Checked Then

            PFANZ.Focus()
            ' Rows up to PFANZAktuell are each selected and then deselected, and the loop stops at
            ' the row whose index matches, which becomes active. For example, with PFANZAktuell =
            ' 2, rows 0, 1 and 2 are touched and row 2 is left active.
            For I = 0 To PFANZ.Rows.Count - 1
                PFANZ.Rows(I).Selected = True
                PFANZ.Rows(I).Selected = False

                If PFANZAktuell = I Then
                    PFANZ.Rows(I).Activated = True
                    Exit For
                End If

            Next I

        ElseIf tsm_PMANZ.Checked Then

            PMANZ.Focus()

        ElseIf tsm_FOLGE.Checked Then

            FOLGE.Focus()

        End If

        ' Any failure while building the title, such as an empty dtKABPRO or a missing column, is
        ' caught and ignored. The form still shows, just without that text.
        Try

            L_ANI(iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim & " · " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & " · " & PR_FIRMA & " · " & AppVar.BENUTZER & " · [06.01.2020]")

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Paint can fire many times. A non-modal form only clears StartMerker, while a modal form
    ''' moves focus back to PFANZ on every repaint. StartMerker is False after the first paint in
    ''' both cases.
    ''' </summary>
    Private Sub QUICKY_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        '...Programmfavoriten.............................................................
        'NachVorne-Merker auf False, da QUICKY das einzige Fenster ist, das als modal Dialog 
        'aufgerufen werden kann und den Fokus hat. 
        '................................................................................

        If Me.Modal = False Then

            'Paint-Event kann mehrmals angestoßen werden, daher immer prüfen ob ...
            StartMerker = False

        ElseIf Me.Modal = True Then

            Me.PFANZ.Focus()

            'nur einmal ausführen
            If StartMerker Then
                StartMerker = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Each function key raises the Click handler of the control with the same name, and Escape
    ''' takes the F7 path. Handled keys return True, so the base class does not process them again.
    ''' keyData includes modifiers, so a combination such as Shift+F3 does not equal Keys.F3 and
    ''' falls through to the base call, like Control, End and every unlisted key.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean


        If keyData = Keys.Control Then

        ElseIf keyData = Keys.F3 Then

            F3.Focus()
            F3.PerformClick()

            Return True


        ElseIf keyData = Keys.F4 Then

            F4.Focus()
            F4.PerformClick()

            Return True

        ElseIf keyData = Keys.F5 Then

            F5.Focus()
            F5.PerformClick()

            Return True

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then

            ' Escape reaches F7_Click this way, and that handler closes the form.
            F7.Focus()
            F7.PerformClick()

            Return True

        ElseIf keyData = Keys.F8 Then

            F8.Focus()
            F8.PerformClick()

            Return True


        ElseIf keyData = Keys.F9 Then

            F9.Focus()
            F9.PerformClick()

            Return True

        ElseIf keyData = Keys.End Then

        Else

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Enter becomes a Tab only when the message's LParam equals this fixed value. Every other
    ''' Enter press and every other key goes to the base implementation unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean

        If keyData = Keys.Enter Then

            If CInt(msg.LParam) = 20080415 Then

                ' Sending a Tab moves focus to the next control. Returning True stops the original
                ' Enter from being handled any further.
                SendKeys.Send("{TAB}")

                Return True

            Else


            End If

            Return MyBase.ProcessCmdKey(msg, keyData)

        Else

        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Sends the user to the FOLGE input, whose value F8_Click later tests.
    ''' </summary>
    Private Sub F9_Click(sender As Object, e As EventArgs) Handles F9.Click

        FOLGE.Focus()

    End Sub

    ''' <summary>
    ''' tsb_EXPAND is clicked only when it is unchecked, so the toggle ends up checked and is never
    ''' flipped back. F5_Click does the reverse and makes sure it ends up unchecked.
    ''' </summary>
    Private Sub F4_Click(sender As Object, e As EventArgs) Handles F4.Click

        If Not tsb_EXPAND.Checked Then

            tsb_EXPAND.PerformClick()

        End If

        PMANZ.Focus()

    End Sub

    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click

        If tsb_EXPAND.Checked Then

            tsb_EXPAND.PerformClick()

        End If

        PVANZ.Focus()
        ' The count check keeps an empty PVANZ from throwing when row 0 is selected.
        If PVANZ.Rows.Count > 0 Then PVANZ.Rows(0).Selected = True


    End Sub

    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click

        PFANZ.Focus()

    End Sub

    ''' <summary>
    ''' Acting on mouse press rather than on release means the form closes as soon as the button is
    ''' pressed.
    ''' </summary>
    Private Sub F7_MouseDown(sender As Object, e As MouseEventArgs) Handles F7.MouseDown

        F7.PerformClick()

    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        Me.Close()

    End Sub

    Private Sub F8_MouseDown(sender As Object, e As MouseEventArgs) Handles F8.MouseDown

        F8.PerformClick()
        ' The button raises its own Click on release only while it still holds the mouse; a
        ' dialog opened by the click above takes it, and then no second Click comes.
        F8MausGedrueckt = F8.Capture

    End Sub

    ''' <summary>
    ''' Resets the flag on every mouse release, so it cannot linger into a later keyboard-driven
    ''' F8_Click.
    ''' </summary>
    Private Sub F8_MouseUp(sender As Object, e As MouseEventArgs) Handles F8.MouseUp

        F8MausGedrueckt = False


    End Sub

    ''' <summary>
    ''' A set F8MausGedrueckt marks this Click as the release of a press that MouseDown already
    ''' handled, so it is swallowed once. Otherwise the button briefly shows F8Farbe and then
    ''' F8_FARBE_H. L_FOLGE runs when FOLGE holds a positive value, and in modal mode the settings
    ''' are stored and the form closes.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        If F8MausGedrueckt Then
            F8MausGedrueckt = False
            Exit Sub
        End If

        F8.BackColor = F8Farbe
        ' Refresh paints the new colour before Sleep blocks the UI thread for 100 ms. Without it,
        ' the colour change would not be drawn until after the pause, and no flash would be seen.
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H

        ' L_FOLGE runs only for a FOLGE value greater than zero, so an empty or zero entry skips
        ' it.
        If iBSInt(FOLGE.Value) > 0 Then

            F8.BackColor = F8_FARBE_H
            L_FOLGE()

        End If

        ' L_SETZE_PF and then L_SETZE_VG run before Close, while the form and its grids still
        ' exist. A non-modal form stays open after F8.
        If Me.Modal Then

            Call L_SETZE_PF()
            Call L_SETZE_VG()
            Me.Close()

        Else

        End If

    End Sub

    ''' <summary>
    ''' Opens the program named in FolgeProgramm, which the caller must set first, as the toolbar
    ''' handlers below do. A modal QUICKY only closes itself and opens nothing. GLME, GLADRESSEN and
    ''' GLBENUTZER get new instances and return early. Every other known name puts a form into
    ''' Fenster and continues at zeige_jetzt, and an unknown name shows a message through ASK.
    ''' </summary>
    Private Sub L_ENDE()

        'Existieren mehrere Fenster, dann QUICKY schließen:
        If Me.Modal Then

            Me.Close()

            Exit Sub

        End If

        SOUND(TonProgrammFavorit)

        ' Every branch that reaches zeige_jetzt assigns the chosen form to Fenster before the jump
        ' or the fall-through.
        Dim Fenster As New Form

        ' KAL255 is handled as an alias, so the KABUR255 branch further down opens it.
        If FolgeProgramm = "KAL255" Then FolgeProgramm = "KABUR255"

        If FolgeProgramm = "KASFT001" Then

            Fenster = KASFT001
            GoTo zeige_jetzt ' Sprung nachdem Fenster ausgewaehlt ist

        ElseIf FolgeProgramm = "GLME" Then

            ' These GL forms are created fresh on every call and shown modeless in the taskbar no
            ' matter how tsm_ASYNC is set. The method returns without reaching zeige_jetzt.
            Dim KDF72 As New GL.GLME
            KDF72.ShowInTaskbar = True

            Try

                KDF72.Show()
                KDF72.Activate()

            Catch ex As Exception

                ' An error while showing the form goes to Fehlermeldung with the current stack
                ' trace instead of propagating to the caller.
                Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)

            Finally

            End Try

            Exit Sub

        ElseIf FolgeProgramm = "GLADRESSEN" Then

            ' IndexOf returns -1 when the text is not found, so this branch runs only when
            ' VerboteneVarianten contains "002". In that case PASUCH opens as a modal dialog in
            ' place of GLADRESSEN, and DollarStatus is reset afterwards.
            If Not VerboteneVarianten.IndexOf("002") < 0 Then

                Cursor.Current = Cursors.WaitCursor
                Dim SJR As New PASUCH
                SJR.ShowInTaskbar = False

                Try

                    ' QUICKY is disabled while the dialog runs and re-enabled in Finally, so an
                    ' exception from ShowDialog still leaves it usable. Dispose is reached only
                    ' when ShowDialog returns normally.
                    Me.Enabled = False
                    SJR.ShowDialog()
                    SJR.Dispose()

                Catch ex As Exception
                    Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)

                Finally
                    Me.Enabled = True

                End Try

                DollarStatus = 0 ' 10.11.16

                Exit Sub

            End If

            Dim KDA33 As New GL.GLADRESSEN
            KDA33.ShowInTaskbar = True

            Try

                KDA33.Show()
                KDA33.Activate()

            Catch ex As Exception

                Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)

            Finally

            End Try

            Exit Sub

        ElseIf FolgeProgramm = "GLBENUTZER" Then

            Dim KDS55 As New GL.GLBENUTZER
            KDS55.ShowInTaskbar = True

            Try

                KDS55.Show()
                KDS55.Activate()

            Catch ex As Exception

                Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)

            Finally

            End Try

            Exit Sub

        ElseIf FolgeProgramm = "KASPA004" Then
            Fenster = KASPA004
        ElseIf FolgeProgramm = "KASGW006" Then
            Fenster = KASGW006
        ElseIf FolgeProgramm = "KASST007" Then
            Fenster = KASST007
        ElseIf FolgeProgramm = "KASBK008" Then
            Fenster = KASBK008
        ElseIf FolgeProgramm = "KASTX009" Then
            Fenster = KASTX009
        ElseIf FolgeProgramm = "KASKA010" Then
            Fenster = KASKA010
        ElseIf FolgeProgramm = "KASSA012" Then
            Fenster = KASSA012
        ElseIf FolgeProgramm = "KASKT015" Then
            Fenster = KASKT015
        ElseIf FolgeProgramm = "KASMA020" Then
            Fenster = KASMA020
        ElseIf FolgeProgramm = "KASGE022" Then
            Fenster = KASGE022
        ElseIf FolgeProgramm = "KASLO024" Then
            Fenster = KASLO024
        ElseIf FolgeProgramm = "KASSM025" Then
            Fenster = KASSM025
        ElseIf FolgeProgramm = "KASTL030" Then
            Fenster = KASTL030
        ElseIf FolgeProgramm = "KASFO080" Then
            Fenster = KASFO080
        ElseIf FolgeProgramm = "KABPR111" Then
            Fenster = KABPR111
        ElseIf FolgeProgramm = "KABOZ111" Then
            Fenster = KABOZ111
        ElseIf FolgeProgramm = "KABZG111" Then
            Fenster = KABZG111
        ElseIf FolgeProgramm = "KABKA111" Then
            Fenster = KABKA111
        ElseIf FolgeProgramm = "KABPA111" Then
            Fenster = KABPA111
        ElseIf FolgeProgramm = "KABEA111" Then
            Fenster = KABEA111
        ElseIf FolgeProgramm = "KABAT111" Then
            Fenster = KABAT111
        ElseIf FolgeProgramm = "KABAD111" Then
            Fenster = KABAD111
        ElseIf FolgeProgramm = "KABSB111" Then
            Fenster = KABSB111
        ElseIf FolgeProgramm = "KABKT111" Then
            Fenster = KABKT111
        ElseIf FolgeProgramm = "KABPO113" Then
            Fenster = KABPO113
        ElseIf FolgeProgramm = "KABKO113" Then
            Fenster = KABKO113

        ElseIf FolgeProgramm = "KABKA215" Then
            Fenster = KABKA215
        ElseIf FolgeProgramm = "KABUP113" Then
            Fenster = KABUP113
        ElseIf FolgeProgramm = "KABGL113" Then
            Fenster = KABGL113
        ElseIf FolgeProgramm = "KABSA113" Then
            Fenster = KABSA113
        ElseIf FolgeProgramm = "KAL113" Then
            Fenster = KAL113


        ElseIf FolgeProgramm = "KABGO115" Then
            Fenster = KABGO115

        ElseIf FolgeProgramm = "POSUCH" Then

            Fenster = POSUCH

        ElseIf FolgeProgramm = "KABSK210" Then
            Fenster = KABSK210

        ElseIf FolgeProgramm = "KABKK213" Then
            Fenster = KABKK213

        ElseIf FolgeProgramm = "KABKK213" Then
            Fenster = KABKK213

        ElseIf FolgeProgramm = "KABTK215" Then
            Fenster = KABTK215

        ElseIf FolgeProgramm = "KABEN220" Then
            Fenster = KABEN220

        ElseIf FolgeProgramm = "KAL250" Then
            Fenster = KAL250
        ElseIf FolgeProgramm = "KABUR255" Then
            Fenster = KABUR255

        ElseIf FolgeProgramm = "KAL265" Then
            Fenster = KAL265

        ElseIf FolgeProgramm = "KAL266" Then
            Fenster = KAL266

        ElseIf FolgeProgramm = "KAL268" Then
            Fenster = KAL268


        ElseIf FolgeProgramm = "KAL280" Then
            Fenster = KAL280

        ElseIf FolgeProgramm = "KAL285" Then
            Fenster = KAL285


        ElseIf FolgeProgramm = "KAL113" Then
            Fenster = KAL113

        ElseIf FolgeProgramm = "KABRK300" Then
            Fenster = KABRK300
        ElseIf FolgeProgramm = "KAL600" Then
            Fenster = KAL600
        ElseIf FolgeProgramm = "KAL601" Then
            Fenster = KAL601
        ElseIf FolgeProgramm = "KAL602" Then
            Fenster = KAL602
        ElseIf FolgeProgramm = "KAL603" Then
            Fenster = KAL603
        ElseIf FolgeProgramm = "KAL604" Then
            Fenster = KAL604

        ElseIf FolgeProgramm = "KABGM300" Then
            Fenster = KABGM300
        ElseIf FolgeProgramm = "KABTM305" Then
            Fenster = KABTM305
        ElseIf FolgeProgramm = "KABME310" Then
            Fenster = KABME310

        ElseIf FolgeProgramm = "KABKO500" Then
            Fenster = KABKO500
        ElseIf FolgeProgramm = "KABNK510" Then
            Fenster = KABNK510
        ElseIf FolgeProgramm = "KAL350" Then
            Fenster = KAL350
        ElseIf FolgeProgramm = "KAL370" Then
            Fenster = KAL370
        ElseIf FolgeProgramm = "KAL373" Then
            Fenster = KAL373
        ElseIf FolgeProgramm = "KAL374" Then
            Fenster = KAL374


            ' Verträge, Inkasso und Mahnwesen:

        ElseIf FolgeProgramm = "KABA8730" Then
            Fenster = KABA8730
        ElseIf FolgeProgramm = "KABIE790" Then
            Fenster = KABIE790
        ElseIf FolgeProgramm = "KABUB795" Then
            Fenster = KABUB795
        ElseIf FolgeProgramm = "KABAR700" Then
            Fenster = KABAR700
        ElseIf FolgeProgramm = "KABRA710" Then
            Fenster = KABRA710

        ElseIf FolgeProgramm = "KABDT111" Then
            Fenster = KABDT111
        ElseIf FolgeProgramm = "KABEU111" Then
            Fenster = KABEU111
        ElseIf FolgeProgramm = "KABA8730" Then
            Fenster = KABA8730
        ElseIf FolgeProgramm = "KADFA900" Then
            Fenster = KADFA900
        ElseIf FolgeProgramm = "KADGL920" Then
            Fenster = KADGL920


        ElseIf FolgeProgramm = "KADPP995" Then
            Fenster = KADPP995
        ElseIf FolgeProgramm = "FTP999" Then
            Fenster = FTP999

        Else

            ' The message is assembled as keyed items in ASKText through PutItemID and shown by
            ' ASK. Only T0 carries the text naming the unknown program, and B0 supplies the single
            ' OK button, while the other keys are set empty.
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Folgeprogramm '" & FolgeProgramm & "' wurde nicht gefunden!")   'L_TX.Text
            PutItemID(ASKText, "T1", "")    'L_TX.Text
            PutItemID(ASKText, "T2", "")    'L_TX.Text
            PutItemID(ASKText, "T3", "")    'L_TX.Text
            PutItemID(ASKText, "T4", "")    'L_TX.Text
            PutItemID(ASKText, "T5", "")    'L_TX.Text
            PutItemID(ASKText, "B0", "OK")  'PB_Taste0.Text (OK)
            PutItemID(ASKText, "B1", "")    'PB_Taste1.Text
            PutItemID(ASKText, "B2", "")    'PB_Taste2.Text
            PutItemID(ASKText, "B3", "")    'PB_Taste3.Text
            PutItemID(ASKText, "B4", "")    'PB_Taste4.Text
            PutItemID(ASKText, "B5", "")    'PB_Taste5.Text
            PutItemID(ASKText, "BI", "W")   'LB_Anzahl.Text
            DollarStatus = 0 ' = NOASK
            ASK()

            Exit Sub

        End If


zeige_jetzt:


        ' L_ENDE already returned for a modal QUICKY, so Not Me.Modal is true whenever this line
        ' runs, and tsm_ASYNC alone picks the branch. When checked, the form opens modeless and
        ' QUICKY stays usable.
        If tsm_ASYNC.Checked And Not Me.Modal Then

            Try
                Fenster.Show()
                Fenster.Activate()
                Fenster.ShowInTaskbar = True
                Fenster.Focus()

            Catch ex As Exception
                Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)

            Finally

            End Try

        Else

            ' Otherwise the form runs as a dialog while QUICKY is disabled. It is disposed once
            ' ShowDialog returns, and Finally re-enables QUICKY even when showing fails.
            Try
                Me.Enabled = False
                Fenster.AutoScroll = True
                Fenster.ShowInTaskbar = False
                Fenster.ShowDialog()
                Fenster.Dispose()
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)

            Finally
                Me.Enabled = True
            End Try

        End If

    End Sub

    ''' <summary>
    ''' FolgeProgramm must be assigned before L_ENDE runs, because L_ENDE reads it to choose the
    ''' form.
    ''' </summary>
    Private Sub tsb_KAL113_Click(sender As Object, e As EventArgs) Handles tsb_KAL113.Click

        FolgeProgramm = "KAL113"
        L_ENDE()

    End Sub

    Private Sub tsb_POSUCH_Click(sender As Object, e As EventArgs) Handles tsb_POSUCH.Click

        FolgeProgramm = "POSUCH"
        L_ENDE()


    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()

    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()

    End Sub
    Private Sub tsb_HardCopy_Click(sender As Object, e As EventArgs) Handles tsb_HardCopy.Click

        HardCopy(Me)

    End Sub

    ''' <summary>
    ''' The menu item calls PerformClick on the toolbar button, so both entry points run the same
    ''' tsb_PRSUCH handler.
    ''' </summary>
    Private Sub tsm_PRSUCH_Click(sender As Object, e As EventArgs) Handles tsm_PRSUCH.Click

        tsb_PRSUCH.PerformClick()

    End Sub

End Class
