' Provides the cost-entry form's lifecycle, toolbar and menu handlers, and the saving of per-user
' screen settings. The constructor sets the shared fields before InitializeComponent runs.
' L_SETZE_VG packs window placement, menu and checkbox states, colour values, filter texts and
' splitter distances into the DRVOR column of the KAVOR row for this form and the current user,
' then writes that row back through daKAVOR. Ending with F7, closing the form and resetting the
' layout all lead into L_SETZE_VG. F8 checks the cost type and cost centre before calling L_OK,
' and typing in KST starts a search on dvKABPRO.
Imports System.Data.Odbc
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports GL

Partial Class KABKO500
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Saves the current screen settings for this form and user. The row is reread first so that
    ''' the later Update changes the stored row instead of adding a new one.
    ''' </summary>
    Private Sub L_SETZE_VG()

        ' The command is disposed in Finally on every path, including the error exit from the
        ' Catch block.
        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            ' The select command has to be in place before Fill and before the command builder,
            ' because the builder derives its insert, update and delete statements from
            ' SelectCommand.
            daKAVOR.SelectCommand = cmd

            ' Daten sollen neu gelesen werden:
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' GetInsertCommand(True) and the related calls name their parameters after the
            ' columns. The adapter's own commands are replaced each time, so they always match the
            ' current select.
            Dim cb1KAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb1KAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb1KAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb1KAVOR.GetDeleteCommand(True)

            'Aufteilung der Daten in der Tabelle KAVOR
            '   Spalte DRVOR    = Zentrale Informationen wie (Herkunft, letzter Aufruf,
            '                     Einstellungen zu MAIN usw.)

            Dim DRVOR As String = ""

            ' If no row exists for this form and user, Rows(0) throws, the Catch block shows the
            ' write-error message, and nothing is saved.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            With dtKAVOR.Rows(0)

                ' Every flag below is stored as "T" or "F" under its own key in DRVOR, so the
                ' single DRVOR string holds all settings.
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(DRVOR, "MERKER_MAX", "T")

                Else

                    PutItemID(DRVOR, "MERKER_MAX", "F")
                End If

                ' Position and size are read as the window currently has them, so a maximized
                ' window stores its maximized bounds.
                PutItemID(DRVOR, "X_POS", Me.Location.X)
                PutItemID(DRVOR, "Y_POS", Me.Location.Y)

                PutItemID(DRVOR, "ME_X", Me.Width)
                PutItemID(DRVOR, "ME_Y", Me.Height)

                If tsm_SCHRIST.Checked = True Then
                    PutItemID(DRVOR, "tsm_SCHRIST", "T")
                Else
                    PutItemID(DRVOR, "tsm_SCHRIST", "F")
                End If

                If tsm_JAHR.Checked = True Then
                    PutItemID(DRVOR, "tsm_JAHR", "T")
                Else
                    PutItemID(DRVOR, "tsm_JAHR", "F")
                End If

                If tsm_TT.Checked = True Then
                    PutItemID(DRVOR, "tsm_TT", "T")
                Else
                    PutItemID(DRVOR, "tsm_TT", "F")
                End If

                ' Colour components are stored as text. With the constructor defaults this gives
                ' "240" for each KO500 value and "0" for each KOANZ value.
                PutItemID(DRVOR, "KO500_HR", Convert.ToString(KO500_HR))
                PutItemID(DRVOR, "KO500_HG", Convert.ToString(KO500_HG))
                PutItemID(DRVOR, "KO500_HB", Convert.ToString(KO500_HB))

                PutItemID(DRVOR, "KOANZ_HR", Convert.ToString(KOANZ_HR))
                PutItemID(DRVOR, "KOANZ_HG", Convert.ToString(KOANZ_HG))
                PutItemID(DRVOR, "KOANZ_HB", Convert.ToString(KOANZ_HB))


                ' The texts of the TLB, VON and BIS toolbar boxes are stored as they are, without
                ' a check.
                PutItemID(DRVOR, "TLB", tst_TLB.Text)
                PutItemID(DRVOR, "VON", tst_VON.Text)
                PutItemID(DRVOR, "BIS", tst_BIS.Text)

                If CB_SOK.Checked = True Then
                    PutItemID(DRVOR, "CB_SOK", "T")
                Else
                    PutItemID(DRVOR, "CB_SOK", "F")
                End If

                If CB_KOS.Checked = True Then
                    PutItemID(DRVOR, "CB_KOS", "T")
                Else
                    PutItemID(DRVOR, "CB_KOS", "F")
                End If

                If CB_SOL.Checked = True Then
                    PutItemID(DRVOR, "CB_SOL", "T")
                Else
                    PutItemID(DRVOR, "CB_SOL", "F")
                End If

                If CB_SOA.Checked = True Then
                    PutItemID(DRVOR, "CB_SOA", "T")
                Else
                    PutItemID(DRVOR, "CB_SOA", "F")
                End If

                If CB_ARS.Checked = True Then
                    PutItemID(DRVOR, "CB_ARS", "T")
                Else
                    PutItemID(DRVOR, "CB_ARS", "F")
                End If

                If tsm_SW.Checked = True Then
                    PutItemID(DRVOR, "SCHWARZ_WEISS", "T")
                Else
                    PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                End If
                If tsm_EXART_EXCEL.Checked = True Then
                    PutItemID(DRVOR, "EXART_EXCEL", "T")
                Else
                    PutItemID(DRVOR, "EXART_EXCEL", "F")
                End If
                If tsm_EXART_PDF.Checked = True Then
                    PutItemID(DRVOR, "EXART_PDF", "T")
                Else
                    PutItemID(DRVOR, "EXART_PDF", "F")
                End If
                If tsm_QUER.Checked = True Then
                    PutItemID(DRVOR, "PDF_QUER", "T")
                Else
                    PutItemID(DRVOR, "PDF_QUER", "F")
                End If

                ' The first checked item in the order 09, 10, 11, 12 decides the value, and "8" is
                ' the fallback. For example, if tsm_10 and tsm_12 are both checked, "10" is
                ' stored; if none are checked, "8" is stored.
                If tsm_09.Checked = True Then
                    PutItemID(DRVOR, "GRAD", "9")
                ElseIf tsm_10.Checked = True Then
                    PutItemID(DRVOR, "GRAD", "10")
                ElseIf tsm_11.Checked = True Then
                    PutItemID(DRVOR, "GRAD", "11")
                ElseIf tsm_12.Checked = True Then
                    PutItemID(DRVOR, "GRAD", "12")
                Else
                    PutItemID(DRVOR, "GRAD", "8")
                End If

                ' 08.01.2016, Daten der Splitter speichern 
                Try
                    ' A failure while reading one splitter skips the splitters after it, but the
                    ' inner Catch lets the rest of the row still be written.
                    PutItemID(DRVOR, "SPLITTER_VER", Convert.ToString(SPLITTER_VER.SplitterDistance))
                    PutItemID(DRVOR, "SPLITTER_VRE", Convert.ToString(SPLITTER_VRE.SplitterDistance))
                    PutItemID(DRVOR, "SPLITTER_HMI", Convert.ToString(SPLITTER_HMI.SplitterDistance))
                    PutItemID(DRVOR, "SPLITTER_HRE", Convert.ToString(SPLITTER_HRE.SplitterDistance))
                Catch ex As Exception

                End Try

                ' Writing DRVOR and the key columns back marks the row as modified, so Update runs
                ' the generated UPDATE for it.
                .Item("DRVOR") = DRVOR
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER

            End With
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception


            ' Every message in this file is built the same way: keyed text lines T0 to T5 and
            ' buttons B0 to B5 in ASKText, only T0 and B0 filled, BI set to "F", and DollarStatus
            ' reset to 0 before ASK is called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben.")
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
            ' Exit Sub inside Catch still runs the Finally block, so the command is disposed.
            Exit Sub

        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub

    Private Sub KABKO500_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' When VerboteneVarianten contains "220", closing skips the button flash, the settings
        ' save and the connection closes. Only the dispose step below runs.
        If VerboteneVarianten.IndexOf("220") >= 0 Then
            'Systemprüfung
        Else
            ' Flash pattern: set the pressed colour, Refresh to paint it at once, block the UI
            ' thread for 100 ms, then restore the normal colour.
            F7.BackColor = F7Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H

            ' L_SETZE_VG needs cnnPGMKAIBS, so it has to run before the connections are closed.
            L_SETZE_VG()


            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If
        Try
            ' A modal form is left for its caller to dispose. Any exception from Dispose is
            ' swallowed.
            If Not Me.Modal Then Me.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub KABKO500_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABKO500_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout

    End Sub

    Private Sub KABKO500_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

    End Sub

    ''' <summary>
    ''' The fields are set before InitializeComponent, so any handler raised while the designer code
    ''' runs already sees these values. StartMerker starts as True, which keeps tsm_NORM inactive.
    ''' X_POS and Y_POS default to 100.
    ''' </summary>
    Public Sub New()

        Me_Text = "500 Kostenerfassung [11.11.2020]"
        AppVar = New AppVariable()
        AppFarbe = New AppFarben()
        cnnPGMDBIBS = New OdbcConnection()
        cnnPGMKAIBS = New OdbcConnection()
        daKAVOR = New OdbcDataAdapter()
        dtKAVOR = New DataTable()
        daGLME = New OdbcDataAdapter()
        dtGLME = New DataTable()
        daKASFIT = New OdbcDataAdapter()
        dtKASFIT = New DataTable()
        daKASMAT = New OdbcDataAdapter()
        dtKASMAT = New DataTable()
        cbKASMAT = New OdbcCommandBuilder()
        dtMAT = New DataTable()
        daKASKOA = New OdbcDataAdapter()
        dtKASKOA = New DataTable()
        dtKOA = New DataTable()
        daKABPRO = New OdbcDataAdapter()
        dtKABPRO = New DataTable()
        daKABKOS = New OdbcDataAdapter()
        dtKABKOS = New DataTable()
        daKABLI1 = New OdbcDataAdapter()
        dtKABLI1 = New DataTable()
        dtFOR = New DataTable()
        MEMA = ""
        letztesFeld = False
        LetzteFormel = ""
        P_TRE = True
        StartMerker = True
        DRANZ_MERKER = False
        ebene = 1
        nicht_da_oz = True
        nicht_da_no = True
        AfterRowRegionScroll = False
        len_lt = 0
        AKT_FELD = ""
        P_SORT = ""
        KeineTrigger = False
        HITS = 0
        X_POS = 100
        Y_POS = 100
        tmerker = False
        dranz_zh = 25
        oz_von = ""
        oz_bis = ""
        iBSDruck = Nothing
        LL_LSTName = "KAL113"
        PfadLLVorlage = ""
        LLdsDRUCK = New DataSet()
        LLDesignerAufrufen = False
        nako = 3
        KO500_HR = 240
        KO500_HG = 240
        KO500_HB = 240
        KOANZ_HR = 0
        KOANZ_HG = 0
        KOANZ_HB = 0
        IdentNummer = 0
        NichtsMachen = False

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()


        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' F7 has two roles, chosen by its caption. "F7:Abbruch" clears the entry fields, returns focus
    ''' to KST and switches the caption to "F7:Ende". Any other caption saves the settings and
    ''' closes the form.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        If F7.Text = "F7:Abbruch" Then

            KST.Value = ""
            ANR.Value = ""
            LNR.Value = ""
            MEN.Value = ""
            H_ME.Value = ""
            H_EP.Value = ""
            BEZ.Value = ""

            KA.Value = ""

            KST.Focus()
            F7.Text = "F7:Ende"
        Else

            ' Close raises FormClosed, which calls L_SETZE_VG a second time unless variant "220"
            ' is forbidden.
            L_SETZE_VG()

            Me.Close()
        End If
    End Sub

    Private Sub F8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.Click
        ' The cost type is checked before the cost centre. If both are empty, only the cost-type
        ' message appears, KA gets focus, and L_OK is not called.
        If KA.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Kostenart eingegeben!")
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
            KA.Focus()
            Exit Sub
        End If
        If KST.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Kostenstelle eingegeben!")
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
            KST.Focus()
            Exit Sub
        End If
        ' The pressed colour stays on for the whole of L_OK and is restored only after it returns.
        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        L_OK()

        F8.BackColor = F8_FARBE_H
    End Sub
    Private Sub tsm_ENDE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub
    Private Sub tsb_CALC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        ' The toolbar buttons forward to their menu items through PerformClick, so each action is
        ' handled in one place only.
        tsm_QUICKY.PerformClick()
    End Sub

    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click

        ' The dialog receives this form's name and a display title that is split over two lines.
        Dim f As New QUICKY

        f.QUICKY_NAM = Me.Name

        f.QUICKY_BEZ = "500" & vbCrLf & "K o s t e n e r f a s s u n g"


        f.ShowInTaskbar = False

        Try
            ' The form is disabled while the dialog is open. Finally enables it again, even when
            ' the Catch block exits early.
            Me.Enabled = False
            f.AutoScroll = True
            f.ShowInTaskbar = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim A As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' If FolgeProgramm is set after the dialog, F7 is clicked. That ends the form, or only
        ' clears the entry when F7 currently reads "F7:Abbruch".
        If FolgeProgramm = "" Then
        Else
            F7.PerformClick()
        End If


    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click

        KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub

    ''' <summary>
    ''' Looks up the INFO directory in the global KAVOR row (PROGRAMM "GLOBAL", BENUTZER "ALLE") and
    ''' opens the info window. daKAVOR and dtKAVOR are reused here, which is why L_SETZE_VG sets its
    ''' own select and reloads before it writes.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click


        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()


        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd

            ' Daten sollen neu gelesen werden:
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            'Aufteilung der Daten in der Tabelle KAVOR
            '   Spalte DRVOR    = Zentrale Informationen wie (Herkunft, letzter Aufruf,
            '                     Einstellungen zu MAIN usw.)

            Dim DRVOR As String = ""

            ' Without a global row, a message is shown and the info window is not opened.
            If dtKAVOR.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
            End If

            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            ' The trimmed INFO directory is joined with a fixed subfolder. For example, INFO "X "
            ' gives "X\500 Kostenerfassung".
            PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\500 Kostenerfassung"

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim A As New Fehlermeldung(st, ex, False, "")
            ' After a read error the method returns, so the info window is not shown.
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        Dim inf As New ANZINFO

        ' As an owned form, the info window stays above this form and closes with it. It is shown
        ' modeless.
        AddOwnedForm(inf)
        inf.ShowInTaskbar = True
        inf.Text = Me.Text

        Try
            inf.Show()
            inf.Activate()

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim A As New Fehlermeldung(st, ex, False, "")

        Finally

        End Try

    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        ' Does nothing while StartMerker is still True.
        If StartMerker = True Then Exit Sub

        X_POS = 0
        Y_POS = 0
        ' The layout is reset to a fixed 1280 by 1024 size with preset splitter distances. Any
        ' error while setting a splitter skips the remaining splitters.
        Me.Width = 1280
        Me.Height = 1024

        Try
            SPLITTER_VER.SplitterDistance = 510
            SPLITTER_VRE.SplitterDistance = 930
            SPLITTER_HMI.SplitterDistance = 700
            SPLITTER_HRE.SplitterDistance = 650

        Catch ex As Exception

        End Try

        Me.WindowState = FormWindowState.Maximized
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)


        ' The reset layout is saved at once through L_SETZE_VG.
        L_SETZE_VG()    'Aus Sicherheitsgründen nochmals die Vorgaben aufzeichnen

    End Sub

    Private Sub SPLITTER_VRE_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SPLITTER_VRE.SplitterMoved

        ' Shows the new distance in the status bar, for example "D=930".
        Me.iBS_SetStatusText("D=" & Convert.ToString(SPLITTER_VRE.SplitterDistance))

    End Sub

    ''' <summary>
    ''' Starts a search on dvKABPRO as the cost-centre text changes. A leading "#" is removed and
    ''' sets OHNE_ANFANG to True. For example, "#12" searches "12" with True, "12" searches "12"
    ''' with False, and "#" alone or an empty value does nothing.
    ''' </summary>
    Private Sub KST_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KST.TextChanged

        'Wenn der Kasten noch nicht eingerichtet ist, darf dieses Event nichts tun!

        If NichtsMachen Then Exit Sub


        ' The text is trimmed before the "#" check, so " #5" is handled like "#5".
        Dim SUCHREGEL As String = iBSStr(KST.Value).Trim
        Dim OHNE_ANFANG As Boolean = True
        '                        kein # am Anfang

        If SUCHREGEL = "" Then Exit Sub

        If SUCHREGEL.Substring(0, 1) = "#" Then

            Dim laenge As Integer = SUCHREGEL.Length

            If laenge = 1 Then
                Exit Sub
            End If

            OHNE_ANFANG = True

            SUCHREGEL = SUCHREGEL.Substring(1, laenge - 1)


        Else

            OHNE_ANFANG = False

        End If

        ' SUCHREGEL always has at least one character here.
        Call SUCHEN(dvKABPRO, SUCHREGEL, OHNE_ANFANG)     ' Clientprogramm

    End Sub

    Private Sub KST_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KST.Enter

        ' The entered field gets the active colours, and Refresh paints them before the status
        ' text is used.
        KST.Appearance.ForeColor = FARBE_AKT_V
        KST.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenstelle")
        Me.Refresh()

    End Sub

End Class
