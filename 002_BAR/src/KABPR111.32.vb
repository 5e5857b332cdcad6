' Implements the closing path of a project form that keeps many ODBC adapter and table pairs, with
' command builders on some of them, over two connections. FormClosing first sets e.Cancel and only
' releases it after an optional confirmation dialog, then runs L_ENDE unless variant "111" is
' forbidden. L_ENDE plays the end sound, reports to the menu, clears the per-user temp folders and
' files, can start auto-archiving and a program named in the command-line file, then releases the
' license, disposes the form and closes both connections. F7 acts as a back key: a visible search
' box is cleared first, level 2 returns to level 1, and level 1 closes the form. Dialogs share the
' globals ASKText and DollarStatus, and DollarStatus must be reset before ASK and read right after
' it.
Imports System.Data.Odbc
Imports System.IO.Stream
Imports System.IO
Imports System.IO.Directory
Imports System.IO.File
Imports System.ComponentModel.ByteConverter
Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Me_Text As String = "Bauauftragsrechnung {VS19.240701}"
    Private Me__111 As String = "111 Projektverwaltung {VS19.240701}"
    Private X_KABAN111 As KABAN111 = Nothing
    Public AppVar As New AppVariable
    Dim AppFarbe As New AppFarben()
    ''' <summary>
    ''' Both connections stay open for the form's lifetime and are closed only at the end of L_ENDE.
    ''' </summary>
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection

    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daADFAUSER As New Odbc.OdbcDataAdapter
    Dim dtADFAUSER As New DataTable

    Dim daADPROTO As New Odbc.OdbcDataAdapter
    Dim dtADPROTO As New DataTable
    Dim cbADPROTO As New Odbc.OdbcCommandBuilder
    Dim daGLFIRMA As New Odbc.OdbcDataAdapter
    Dim dtGLFIRMA As New DataTable

    Dim daGLADRES As New Odbc.OdbcDataAdapter
    Dim dtGLADRES As New DataTable

    Dim daGLADAP As New Odbc.OdbcDataAdapter
    Dim dtGLADAP As New DataTable

    Dim daGLADBEM As New Odbc.OdbcDataAdapter
    Dim dtGLADBEM As New DataTable

    Dim daGLADPOST As New Odbc.OdbcDataAdapter
    Dim dtGLADPOST As New DataTable

    Dim daFIPERS As New Odbc.OdbcDataAdapter
    Dim dtFIPERS As New DataTable

    Dim daFISTAMM As New Odbc.OdbcDataAdapter
    Dim dtFISTAMM As New DataTable

    Dim daGLCFG_GRID As New Odbc.OdbcDataAdapter
    Dim dtGLCFG_GRID As New DataTable


    Dim daGLSL_UST As New Odbc.OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable

    Dim daGLADKLW As New Odbc.OdbcDataAdapter
    Dim dtGLADKLW As New DataTable

    Dim daGLADKLZW As New Odbc.OdbcDataAdapter
    Dim dtGLADKLZW As New DataTable

    Dim daGLADTEXT As New Odbc.OdbcDataAdapter
    Dim dtGLADTEXT As New DataTable

    Dim daKAUSERZ As New Odbc.OdbcDataAdapter
    Dim dtKAUSERZ As New DataTable

    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim cbKASFIT As New Odbc.OdbcCommandBuilder

    Dim daKASPST As New Odbc.OdbcDataAdapter
    Dim dtKASPST As New DataTable

    Dim daKASTEX As New Odbc.OdbcDataAdapter
    Dim dtKASTEX As New DataTable

    Dim daKASKOA As New Odbc.OdbcDataAdapter
    Dim dtKASKOA As New DataTable

    Dim daKASKOE As New Odbc.OdbcDataAdapter
    Dim dtKASKOE As New DataTable

    Dim daKASPOA As New Odbc.OdbcDataAdapter
    Dim dtKASPOA As New DataTable

    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    ''' <summary>
    ''' The builder is bound to daKABPRO, so it can derive the INSERT, UPDATE and DELETE commands
    ''' from that adapter's select command when the adapter updates the database.
    ''' </summary>
    Dim cbKABPRO As New Odbc.OdbcCommandBuilder(daKABPRO)
    Dim orKABPRO As New DataTable

    Dim daPROBAT As New Odbc.OdbcDataAdapter
    Dim dtPROBAT As New DataTable

    Dim daKABPRI As New Odbc.OdbcDataAdapter
    Dim dtKABPRI As New DataTable

    Dim daKABPRN As New Odbc.OdbcDataAdapter
    Dim dtKABPRN As New DataTable
    Dim cbKABPRN As New Odbc.OdbcCommandBuilder(daKABPRN)

    Dim daKABPRZ As New Odbc.OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New Odbc.OdbcCommandBuilder(daKABPRZ)

    Dim daKABKOE As New Odbc.OdbcDataAdapter
    Dim dtKABKOE As New DataTable
    Dim cbKABKOE As New Odbc.OdbcCommandBuilder(daKABKOE)

    Dim daKABULV As New Odbc.OdbcDataAdapter
    Dim dtKABULV As New DataTable
    Dim cbKABULV As New Odbc.OdbcCommandBuilder(daKABULV)

    Dim cbKABPOA As New Odbc.OdbcCommandBuilder(daKABPOA)

    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow

    Dim daKABPOS As New Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable

    Dim daBBTEXTE As New Odbc.OdbcDataAdapter
    Dim dtBBTEXTE As New DataTable

    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True
    Dim LetztesDruckProgramm As String = ""
    Dim StartMerker As Boolean = True
    Dim StartBatch As Boolean = False
    ''' <summary>
    ''' Screen level used by F7: 2 goes back to level 1 and redisplays the project, and any other
    ''' value closes the form.
    ''' </summary>
    Dim ebene As Integer = 1
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim loe_projekt As String = ""
    Dim nichts_machen As Boolean = False

    Dim HITS As Integer = 0
    Dim Hits_BA As Integer = 0

    Dim ADNR As Integer = 0
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    Dim RSplitter_HLI As Integer = 0
    Dim RSplitter_RV1 As Integer = 0
    Dim RSplitter_RV2 As Integer = 0
    Dim RSplitter_RV3 As Integer = 0
    Dim RSplitter_VER As Integer = 0
    Dim RSplitter_VRE As Integer = 0
    Dim RSplitter_HRE As Integer = 0

    Dim SAANZ_ZH As Integer = 36
    Dim PVANZ_ZH As Integer = 40
    Dim DRANZ_MERKER As Boolean = False
    Dim DRANZ_AUSGABE As String = ""
    Dim dranz_zh As Integer = 25

    Dim ProjektFilter As Boolean = False

    Dim FM_KAL As Boolean = True
    Dim FM_AUS As Boolean = True
    Dim FM_MAS As Boolean = True
    Dim FM_ALF As Boolean = True

    Dim pr_gruppe As String = ""
    Dim pr_gruppe_n As String = ""

    Dim pr_von1 As String = ""
    Dim pr_bis1 As String = ""
    Dim pr_von2 As String = ""
    Dim pr_bis2 As String = ""
    Dim pr_von3 As String = ""
    Dim pr_bis3 As String = ""
    Dim pr_von4 As String = ""
    Dim pr_bis4 As String = ""
    Dim pr_von5 As String = ""
    Dim pr_bis5 As String = ""
    Dim pr_sta1 As String = ""
    Dim pr_sta2 As String = ""
    Dim pr_sta3 As String = ""
    Dim pr_sta4 As String = ""
    Dim pr_sta5 As String = ""
    Dim pr_nuka As Boolean = False

    Dim ProjektNeu As String = ""

    Dim SAANZ_HR As Integer = 255
    Dim SAANZ_HG As Integer = 255
    Dim SAANZ_HB As Integer = 215
    Dim PVANZ_HR As Integer = 200
    Dim PVANZ_HG As Integer = 255
    Dim PVANZ_HB As Integer = 200
    Dim PR111_HR As Integer = 240
    Dim PR111_HG As Integer = 240
    Dim PR111_HB As Integer = 240

    Dim StatusVorgabe As String = ""

    Dim dtPR As New DataTable
    Dim drPR As DataRow = dtPR.NewRow
    Dim dvPR As New DataView

    Dim KeinTrigger As Boolean = False
    Dim WavePfad As String = ""

    Dim AlteStruktur As String = "▪ "

    ''' <summary>
    ''' When set, closing the form cancels the BGW worker and hides tsb_AUTO.
    ''' </summary>
    Dim EinlesenAktiv As Boolean = False
    Dim EinlesenAnzahl As Integer = 0

    Dim RettP01 As String = ""

    Dim ProjektanlageMerker As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub KABPR111_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancelling first keeps the form open on every early Exit Sub, so only a path that
        ' reaches the reset below really closes it.
        e.Cancel = True

        'HAB Nr. 10056:
        If tsm_PROENDE.Checked = True And StandardMenue = "111" And DollarStatus <> 999 Then
            ' PutItemID fills ASKText with keyed entries: T0–T5 are text lines, B0–B5 button
            ' captions and BI a further flag; blank entries stay unused.
            ASKText = ""
            PutItemID(ASKText, "T0", "Bauauftragsrechnung beenden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Nicht beenden")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()

            '<< Abbruch durch den Benutzer
            If DollarStatus = 2 Then
                Exit Sub
            End If
        Else
            ' Without a prompt the status is cleared so an old dialog result cannot reach the code
            ' below.
            DollarStatus = 0
        End If

        e.Cancel = False

        If StandardMenue = "HOE" Then
            Try
                ' Setting 999 before clicking the owner's F3 keeps a closing raised meanwhile from
                ' prompting; a missing or differently typed owner is ignored.
                DollarStatus = 999
                CType(MyBase.Owner, iBSMENU).F3.PerformClick()
            Catch ex As Exception

            End Try
        End If

        ' L_ENDE runs only if "111" does not appear anywhere in VerboteneVarianten.
        If VerboteneVarianten.IndexOf("111") < 0 Then L_ENDE()

        If EinlesenAktiv = True Then
            ' CancelAsync throws unless the worker supports cancellation, so the flag is set right
            ' before it.
            BGW.WorkerSupportsCancellation = True
            BGW.CancelAsync()

            EinlesenAnzahl = 0

            tsb_AUTO.Visible = False

        End If

    End Sub

    Private Sub KABPR111_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub

    Private Sub KABPR111_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub KABPR111_Layout(sender As Object, e As LayoutEventArgs) Handles MyBase.Layout

    End Sub

    Private Sub ME_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' StartMerker is true only until the form has first been displayed.
        StartMerker = False

        H_NUMMER.Focus()

    End Sub

    Private Sub KABPR111_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

    End Sub
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        ' Opens the Windows calculator as a separate process, and this form does not wait for it.
        System.Diagnostics.Process.Start("calc.exe")

    End Sub
    'HAB Nr. 10212
    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")

    End Sub

    'HAB Nr. 10137:
    Private Sub cnm218_Fernwartung_Click(sender As Object, e As EventArgs) Handles cnm_Fernwartung.Click
        ' Only user "xy" gets the choice; every other user goes straight to the FastClient menu
        ' item.
        If AppVar.BENUTZER = "xy" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "FastMaster oder FastClient aufrufen?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "FastMaster")
            PutItemID(ASKText, "B1", "FastClient")
            PutItemID(ASKText, "B2", "Abbruch")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()

            'FastMaster?
            If DollarStatus = 1 Then
                Call KAS111_FASTVIEWER_MASTER()
                'FastClient?
            ElseIf DollarStatus = 2 Then
                tsm_FAVI.PerformClick()
            Else
                Exit Sub
            End If
        Else
            tsm_FAVI.PerformClick()
        End If
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        'HAB Nr. 9022 - Suche in Eingabefeldern:
        If tsm_F_PERM.Checked = False Then
            If tstb_SUEIN.Text <> "" Or tstb_SUEIN.Visible = True Then
                tstb_SUEIN.Text = ""
                tstb_SUEIN.Visible = False
                Me.tss_SUEIN.Visible = False

                H_NUMMER.Focus()
                Exit Sub
            End If
        End If


        If ebene = 2 Then
            ' Shows F7 in its press colour for 100 ms, then restores the normal colour as visible
            ' feedback.
            F7.BackColor = F7Farbe
            Me.Refresh()
            Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H

            ebene = 1

            L_SCHALTEN()
            ' Redraws the project list for the number now in H_NUMMER after the level switch.
            L_ANZ_PRO(H_NUMMER.Value)

            'optional:
            DollarStatus = 0

            H_NUMMER.Focus()
        Else
            ' Closing goes through FormClosing, so the confirmation and L_ENDE still apply.
            Me.Close()
        End If
    End Sub
    Private Sub L_ENDE()
        ' The "plop" end sound gets 3500 as the second SOUND argument, and every other sound gets
        ' 1000.
        If TonProgrammEnde = "plop" Then
            Call SOUND(TonProgrammEnde, 3500)
        Else
            Call SOUND(TonProgrammEnde, 1000)
        End If

        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' L_SETZE_VG runs before the menu is told the program has ended.
        Call L_SETZE_VG()

        'Programmende an das Menü melden
        If Not Me.Modal Then
            If AppVar.MENU IsNot Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If

        'KAS222-DATEN aus TMPDIR (C:\TEMP) löschen:
        If System.IO.Directory.Exists(TMPDIR & "F22_" & AppVar.BENUTZER) Then
            Try
                System.IO.Directory.Delete(TMPDIR & "F22_" & AppVar.BENUTZER, True)

            Catch ex As Exception

            End Try
        End If

        'Reb-Ergebnisse:
        If System.IO.Directory.Exists(TMPDIR & "REB_" & AppVar.BENUTZER) Then
            Try
                System.IO.Directory.Delete(TMPDIR & "REB_" & AppVar.BENUTZER, True)

            Catch ex As Exception

            End Try
        End If

        'BIWAKO-Verzeichnis löschen:
        If System.IO.Directory.Exists(TMPDIR & AppVar.BENUTZER) Then
            Try
                System.IO.Directory.Delete(TMPDIR & AppVar.BENUTZER, True)

            Catch ex As Exception

            End Try
        End If

        Try
            '27.10.2022: Automatisch-Archivieren?
            If AutoBenutzer = True Then
                ' The loop body runs at most once: with at least one row in dtAUTAR it sets
                ' AutoArchiv and calls KABAR700, with none it does nothing, and any error is
                ' swallowed.
                For zm As Integer = 0 To dtAUTAR.Rows.Count - 1
                    AutoArchiv = True

                    Call L_AUFRUF("KABAR700")

                    Exit For
                Next
            End If

        Catch ex As Exception

        End Try


        Try

            'HAB Nr. 10152:
            Dim param() As String = System.Environment.GetCommandLineArgs
            If param.Length >= 2 Then
                Dim kommandozeile = System.IO.File.ReadAllText(param(1))

                If kommandozeile.IndexOf("<VM_SHUTDOWN>") >= 0 Then
                    ' 13 is the length of "<VM_SHUTDOWN>"; for
                    ' "x<VM_SHUTDOWN>C:\a.exe</VM_SHUTDOWN>" the tag starts at 1, the path at 14,
                    ' the end tag at 22, giving length 8 and "C:\a.exe".
                    Dim pos_anfang As Integer = kommandozeile.IndexOf("<VM_SHUTDOWN>") + 13
                    Dim pos_laenge As Integer = kommandozeile.IndexOf("</VM_SHUTDOWN>") - pos_anfang
                    Dim pfad_und_programm = kommandozeile.Substring(pos_anfang, pos_laenge)

                    Dim P As New Process
                    Try
                        P.StartInfo.FileName = pfad_und_programm
                        P.Start()
                    Catch ex As Exception
                        Dim err As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                        ' A failed start is reported, and the temp-file cleanup, L_LIZ_AB,
                        ' Dispose and the connection Close calls below still run.
                    End Try
                End If

            End If

        Catch ex As Exception

            ' A missing or unreadable file, or an end tag that is absent so the length turns
            ' negative and Substring throws, ends up in this warning dialog.
            ASKText = ""
            PutItemID(ASKText, "T0", "Kann den Kommandozeilenstring für den 'Datenbank Shutdown' nicht lesen?!")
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

        End Try

        'Alle temporären BIWAKO-Dateien löschen:
        '---------------------------------------
        Try
            Dim Fname As String = ""
            If My.Computer.FileSystem.DirectoryExists(TMPDIR) Then
                ' Matches only the top level of TMPDIR, deleting each file whose name contains the
                ' user name and showing its name in the status bar first; a file that cannot be
                ' deleted is skipped.
                For Each Fname In My.Computer.FileSystem.GetFiles(TMPDIR, FileIO.SearchOption.SearchTopLevelOnly, "*" & AppVar.BENUTZER & "*.*")
                    MyBase.iBS_SetStatusText("Löschen der temporären Dateien [" & Fname & "]")
                    Me.Refresh()
                    Try
                        System.IO.File.Delete(Fname)
                    Catch ex As Exception

                    End Try
                Next Fname
                Try
                    ' The user folder is removed here again in case it still exists after the
                    ' earlier deletion.
                    If System.IO.Directory.Exists(TMPDIR & AppVar.BENUTZER) Then System.IO.Directory.Delete(TMPDIR & AppVar.BENUTZER, True)
                Catch ex As Exception

                End Try

                ' Clears the status text once all matching files have been handled.
                MyBase.iBS_SetStatusText("")
                Me.Refresh()
            End If
        Catch ex As Exception

        End Try

        ' The license is released only when the form was started from menu "111".
        If StandardMenue = "111" Then Call L_LIZ_AB()

        Me.Dispose()

        ' The connections are closed after Dispose; the field references are still usable at this
        ' point.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()


        Me.Close()

    End Sub

End Class
