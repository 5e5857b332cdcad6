' Handles the toolbar and menu commands of the QUICKY form. These open the project search dialogs
' and redisplay the project, restore the default window and splitter layout, and show info or
' change-notice texts in an owned window. They also start another program build, list and register
' users through the KAVOR table, and apply new row heights to two grids. Every KAVOR query reuses
' the shared daKAVOR adapter and dtKAVOR table, which are cleared before each fill. Every message
' box follows one order: rebuild ASKText with PutItemID, reset DollarStatus to 0, call ASK(), and
' only then read DollarStatus.
Imports System.Data.Odbc
Imports GL
Imports VB = Microsoft.VisualBasic


Partial Public Class QUICKY
    Inherits CYLARIA.ENTW.iBS.iBSForm 'ohne Menü ist "Inherits Form"
#Region "Declarations"

#End Region
    ''' <summary>
    ''' Unchecks the two other search buttons, then shows PRSUCH modally. The project changes only
    ''' if the dialog leaves PROZUF_NR at a real number. Copying it to PROJEKT_NR and PROJEKT_AKT
    ''' before L_ANZ_PR means the redisplay works on the newly chosen project.
    ''' </summary>
    Private Sub tsb_PRSUCH_Click(sender As Object, e As EventArgs) Handles tsb_PRSUCH.Click
#Region "...suche Projektdaten"
        tsb_KABPR111.Checked = False
        tsb_KABPO113.Checked = False
        ' "????" is a sentinel: if the dialog closes without writing PROZUF_NR, the check after
        ' the dialog sees it unchanged and leaves.
        PROZUF_NR = "????"
        Dim THIS_FORMULAR As New Form
        ' THIS_FORMULAR ends up referring to PRSUCH, so the modal dialog shown is that form
        ' instance.
        THIS_FORMULAR = PRSUCH
        Try
            Call THIS_FORMULAR.ShowDialog()
            ' ShowDialog blocks until the dialog closes, so this setting only takes effect on
            ' later showings.
            THIS_FORMULAR.ShowInTaskbar = False
        Catch ex As Exception
            ' Errors from the dialog are reported through GL.Fehlermeldung with the current stack
            ' trace, and execution then continues to the PROZUF_NR check.
            Dim ST As New StackTrace()
            Dim FM As GL.Fehlermeldung = New GL.Fehlermeldung(ST, ex, False, "")
        Finally
        End Try
        ' Empty, the literal "PROZUF_NR" and the "????" sentinel all count as "nothing selected".
        ' For example, cancelling the search leaves "????", so the current project and display
        ' stay unchanged.
        If PROZUF_NR = "" Or PROZUF_NR = "PROZUF_NR" Or PROZUF_NR = "????" Then Exit Sub
        PROJEKT_NR = PROZUF_NR
        PROJEKT_AKT = PROZUF_NR

        Call L_ANZ_PR()
#End Region
    End Sub
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The toolbar button forwards to the menu item, so both run the same layout reset in
    ''' tsm_NORM_Click.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        Call tsm_NORM.PerformClick()
    End Sub
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
#Region "!!! Normalgroesse - der MDI Form - ggF. Anpassen!!!!"
        ' While StartMerker is True the reset is skipped entirely, so no size, splitter or grid
        ' placement is touched.
        If StartMerker = True Then
            Exit Sub
        End If
        x_pos = 0
        y_pos = 0
        Me.Width = 850
        Me.Height = 560
        Me.WindowState = FormWindowState.Normal
        Me.StartPosition = FormStartPosition.CenterScreen
        SPLITTER_VER.SplitterDistance = 500
        ' A modal form gets a fixed distance of 1000. Otherwise the two panels share the height,
        ' for example a height of 400 gives 200.
        If Me.Modal = True Then
            SPLITTER_HOR.SplitterDistance = 1000
        Else
            ' Height / 2 is a Double that is implicitly converted to Integer with banker's
            ' rounding, so 401 gives 200.5 and then 200.
            SPLITTER_HOR.SplitterDistance = SPLITTER_HOR.Height / 2
        End If
        SPLITTER_HOR.Orientation = Orientation.Horizontal
        ' Re-adding the grids puts PMANZ on top, PVANZ below and PFANZ on the left, undoing any
        ' swap. GridShift and PMANZ_PVANZ are reset to 0 to match, and the swap button is enabled
        ' again.
        SPLITTER_HOR.Panel1.Controls.Add(PMANZ)
        SPLITTER_HOR.Panel2.Controls.Add(PVANZ)
        SPLITTER_VER.Panel1.Controls.Add(PFANZ)
        GridShift = 0
        PMANZ_PVANZ = 0
        tsb_TAUSCH.Enabled = True
        ' Both grids return to a row height of 38 before L_SETZE_VG runs.
        PFANZ_ZH = 38
        PVANZ_ZH = 38
        Call L_SETZE_VG()
#End Region
    End Sub
    ''' <summary>
    ''' Each info menu item only passes a code to L_INFO. The code picks the title and the text
    ''' source: "INFO" uses the local info directory, and ALL, KAL, MAS, AUS and ALF each download
    ''' their own change-notice file first.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Call L_INFO("INFO")
    End Sub
    Private Sub tsm_AM_ALL_Click(sender As Object, e As EventArgs) Handles tsm_AM_ALL.Click
        Call L_INFO("ALL")
    End Sub
    Private Sub tsm_AM_KAL_Click(sender As Object, e As EventArgs) Handles tsm_AM_KAL.Click
        Call L_INFO("KAL")
    End Sub
    Private Sub tsm_AM_MAS_Click(sender As Object, e As EventArgs) Handles tsm_AM_MAS.Click
        Call L_INFO("MAS")
    End Sub
    Private Sub tsm_AM_AUS_Click(sender As Object, e As EventArgs) Handles tsm_AM_AUS.Click
        Call L_INFO("AUS")
    End Sub
    Private Sub tsm_AM_ALF_Click(sender As Object, e As EventArgs) Handles tsm_AM_ALF.Click
        Call L_INFO("ALF")
    End Sub
    Private Sub tsm_Dateistruktur_Click(sender As Object, e As EventArgs) Handles tsm_Dateistruktur.Click
        ' The info window for "Dateistruktur" is shown first. The message about the installed
        ' folder layout follows it.
        Call L_INFO("Dateistruktur")
        Dim Args() As String = Environment.GetCommandLineArgs()
        Dim FPFAD As String = "Bei Ihnen liegt die 'alte' Dateistruktur vor! Bitte anpassen."
        ' The check uses the lower-cased path of the running executable (Args(0)). A path
        ' containing "dotnet\ibsbar" gets the "new" message, a path containing "bau\dotnet" gets
        ' no message at all, and any other path keeps the "old" message.
        If Args(0).ToLower.IndexOf("dotnet\ibsbar") >= 0 Then
            FPFAD = "Bei Ihnen liegt die 'neue' Dateistruktur vor! Keine Änderung nötig."
        ElseIf Args(0).ToLower.IndexOf("bau\dotnet") >= 0 Then
            Exit Sub
        End If
        ' ASKText is rebuilt from empty. All keys T0 to T5, B0 to B5 and BI are written, blanks
        ' included, so nothing from an earlier message carries over.
        ASKText = ""
        PutItemID(ASKText, "T0", FPFAD)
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
        ' DollarStatus is reset before ASK so that the value read afterwards comes only from this
        ' message.
        DollarStatus = 0
        ASK()
    End Sub
    ''' <summary>
    ''' Shows one info text in a non-modal ANZINFO window. PROGRAMM_INFO is pointed at the chosen
    ''' file or folder while the window is created and shown. It is then set back to the saved value
    ''' PI, including when the query throws.
    ''' </summary>
    Private Sub L_INFO(ByVal _art As String)
        Dim PI As String = PROGRAMM_INFO
        Dim AMT As String = ""
        Dim cmdKAVOR As New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            ' The base directory comes from the single KAVOR row with PROGRAMM "GLOBAL" and
            ' BENUTZER "ALLE".
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ?" & _
                                    " and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            ' dtKAVOR is shared with the other KAVOR queries, so it is cleared first to make
            ' Rows(0) come from this query.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim MyVerz As String = ""
            ' Without the global row there is no base directory. A warning is shown and no info
            ' window opens.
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                MyVerz = dtKAVOR.Rows(0).Item("DRVOR")
                ' DRVOR holds an item string, and its "INFO" entry supplies the base directory.
                PROGRAMM_INFO = iBSStr(GetItemID(MyVerz, "INFO")).Trim
                ' "INFO" and "Dateistruktur" append a subfolder to the base directory. For
                ' example, base "X:\INFO" gives "X:\INFO\Bauauftragsrechnung". The download codes
                ' instead replace PROGRAMM_INFO with the file in TMPDIR. For any other code AMT
                ' stays empty and PROGRAMM_INFO stays at the base directory.
                If _art = "INFO" Then
                    AMT = "Informationen zur Bauauftragsrechnung"
                    PROGRAMM_INFO = PROGRAMM_INFO & "\" & "Bauauftragsrechnung"
                ElseIf _art = "ALL" Then ' Lesen Datei der allgermeinen Änderungen
                    Try
                        ' The status text is set and Refresh repaints the form, so the message is
                        ' visible while the blocking download runs.
                        iBS_SetStatusText("Download Änderungsmitteilungen [BAR_ALL] aktiv...]")
                        Refresh()
                        ' Deleting the old copy first means that after a failed download no
                        ' earlier version remains at that path.
                        If System.IO.File.Exists(TMPDIR & "BAR_ALL") = True Then System.IO.File.Delete(TMPDIR & "BAR_ALL")
                        ' Downloads BAR_ALL from the FTP server into TMPDIR, replacing any copy
                        ' there.
                        My.Computer.Network.DownloadFile("ftp://miberen.example/www.miberen.example/INFO/BAR_ALL",
                                                         TMPDIR & "BAR_ALL",
                                                         "<FTP_USER>",
                                                         "<FTP_PASSWORD>")
                    Catch ex As Exception
                        ' Only the ALL branch reports a download error. In every branch the path
                        ' is still set afterwards and the window still opens.
                        Dim ST As New StackTrace()
                        Dim FM As GL.Fehlermeldung = New GL.Fehlermeldung(ST, ex, False, "")
                    End Try
                    AMT = "Änderungen allgemeiner Art"
                    PROGRAMM_INFO = TMPDIR & "BAR_ALL"
                ElseIf _art = "KAL" Then ' Lesen Datei mit Änderungen Kalkulation
                    Try
                        iBS_SetStatusText("Download Änderungsmitteilungen [BAR_KAL] aktiv...]")
                        Refresh()
                        If System.IO.File.Exists(TMPDIR & "BAR_KAL") = True Then System.IO.File.Delete(TMPDIR & "BAR_KAL")
                        My.Computer.Network.DownloadFile("ftp://miberen.example/www.miberen.example/INFO/BAR_KAL",
                                                         TMPDIR & "BAR_KAL",
                                                         "<FTP_USER>",
                                                         "<FTP_PASSWORD>")
                    Catch ex As Exception
                    End Try
                    AMT = "Änderungen in der Kalkulation"
                    PROGRAMM_INFO = TMPDIR & "BAR_KAL"
                ElseIf _art = "MAS" Then ' Lesen Datei mit Änderungen Mengenermittlung
                    Try
                        iBS_SetStatusText("Download Änderungsmitteilungen [BAR_MAS] aktiv...]")
                        Refresh()
                        If System.IO.File.Exists(TMPDIR & "BAR_MAS") = True Then System.IO.File.Delete(TMPDIR & "BAR_MAS")
                        My.Computer.Network.DownloadFile("ftp://miberen.example/www.miberen.example/INFO/BAR_MAS",
                                                         TMPDIR & "BAR_MAS",
                                                         "<FTP_USER>",
                                                         "<FTP_PASSWORD>")
                    Catch ex As Exception
                    End Try
                    AMT = "Änderungen in der Mengenermittlung"
                    PROGRAMM_INFO = TMPDIR & "BAR_MAS"
                ElseIf _art = "AUS" Then ' Lesen Datei mit Änderungen Ausschreibung
                    Try
                        iBS_SetStatusText("Download Änderungsmitteilungen [BAR_AUS] aktiv...]")
                        Refresh()
                        If System.IO.File.Exists(TMPDIR & "BAR_AUS") = True Then System.IO.File.Delete(TMPDIR & "BAR_AUS")
                        My.Computer.Network.DownloadFile("ftp://miberen.example/www.miberen.example/INFO/BAR_AUS",
                                                         TMPDIR & "BAR_AUS",
                                                         "<FTP_USER>",
                                                         "<FTP_PASSWORD>")
                    Catch ex As Exception
                    End Try
                    AMT = "Änderungen in der Ausschreibung"
                    PROGRAMM_INFO = TMPDIR & "BAR_AUS"
                ElseIf _art = "ALF" Then ' Lesen Datei mit Änderungen Allgemeinfaktura
                    Try
                        iBS_SetStatusText("Download Änderungsmitteilungen [BAR_ALF] aktiv...]")
                        Refresh()
                        If System.IO.File.Exists(TMPDIR & "BAR_ALF") = True Then System.IO.File.Delete(TMPDIR & "BAR_ALF")
                        My.Computer.Network.DownloadFile("ftp://miberen.example/www.miberen.example/INFO/BAR_ALF",
                                                         TMPDIR & "BAR_ALF",
                                                         "<FTP_USER>",
                                                         "<FTP_PASSWORD>")
                    Catch ex As Exception
                    End Try
                    AMT = "Änderungen in der Allgemeinfaktura"
                    PROGRAMM_INFO = TMPDIR & "BAR_ALF"
                ElseIf _art = "Dateistruktur" Then ' Info zur neuen Dateistruktur
                    AMT = "Neue Dateistruktur"
                    PROGRAMM_INFO = PROGRAMM_INFO & "\" & "Neue Dateistruktur"

                End If
                ' The status text is cleared once the branch is done, whether or not the download
                ' succeeded.
                iBS_SetStatusText("")
                Refresh()

            End If
        Catch ex As Exception
            ' Any error in the query or the branches ends here. PROGRAMM_INFO is restored and the
            ' method returns before ANZINFO is created.
            Dim ST As New StackTrace()
            Dim FM As GL.Fehlermeldung = New GL.Fehlermeldung(ST, ex, False, "")
            PROGRAMM_INFO = PI
            Exit Sub
        Finally
            ' The Finally block also runs on the Exit Sub paths inside Try, so the command is
            ' disposed on every way out of the block.
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try

        ' This is not reached when the KAVOR query throws or the GLOBAL row is missing, because
        ' those branches leave through Exit Sub.
        Dim ANZINFO0001 As New ANZINFO()
        ' As an owned form, the info window is minimized and closed together with QUICKY.
        AddOwnedForm(ANZINFO0001)
        ANZINFO0001.ShowInTaskbar = True
        ' The window title comes from AMT, which is empty for an unrecognised code.
        ANZINFO0001.Text = AMT
        Try
            ANZINFO0001.Show()
            ANZINFO0001.Activate()
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FM As GL.Fehlermeldung = New GL.Fehlermeldung(ST, ex, False, "")
        End Try
        ' Show does not wait for the window to close, so PROGRAMM_INFO is restored straight after
        ' the window appears.
        PROGRAMM_INFO = PI
    End Sub
    ''' <summary>
    ''' Together with PMANZ and FOLGE this acts as a choice among three items. An item that is
    ''' already checked unchecks the other two. An unchecked item is only checked, and the others
    ''' are left as they are. In both cases the tsm_AUFMIT drop-down is reopened so the menu stays
    ''' open.
    ''' </summary>
    Private Sub tsm_PFANZ_Click(sender As Object, e As EventArgs) Handles tsm_PFANZ.Click
        If tsm_PFANZ.Checked = True Then
        Else
            tsm_PFANZ.Checked = True
            Call tsm_AUFMIT.ShowDropDown()
            Exit Sub
        End If
        tsm_PMANZ.Checked = False
        tsm_FOLGE.Checked = False
        Call tsm_AUFMIT.ShowDropDown()

    End Sub
    ''' <summary>
    ''' Same rule as tsm_PFANZ_Click, with PMANZ as the chosen item.
    ''' </summary>
    Private Sub tsm_PMANZ_Click(sender As Object, e As EventArgs) Handles tsm_PMANZ.Click
        If tsm_PMANZ.Checked = True Then
        Else
            tsm_PMANZ.Checked = True
            Call tsm_AUFMIT.ShowDropDown()
            Exit Sub
        End If
        tsm_PFANZ.Checked = False
        tsm_FOLGE.Checked = False
        Call tsm_AUFMIT.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same rule as tsm_PFANZ_Click, with FOLGE as the chosen item.
    ''' </summary>
    Private Sub tsm_FOLGE_Click(sender As Object, e As EventArgs) Handles tsm_FOLGE.Click
        If tsm_FOLGE.Checked = True Then
        Else
            tsm_FOLGE.Checked = True
            Call tsm_AUFMIT.ShowDropDown()
            Exit Sub
        End If
        tsm_PFANZ.Checked = False
        tsm_PMANZ.Checked = False
        Call tsm_AUFMIT.ShowDropDown()
    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        Call KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    Private Sub tsm_Miberen_Click(sender As Object, e As EventArgs) Handles tsm_Miberen.Click
        ' Process.Start with a web address opens it with the system's default handler.
        System.Diagnostics.Process.Start("http://www.miberen.example")
    End Sub
    Private Sub tsm_Hammer_Click(sender As Object, e As EventArgs)
        System.Diagnostics.Process.Start("http://www.edv-privito.example/")
    End Sub
    Private Sub tsm_Fenrivia_Click(sender As Object, e As EventArgs) Handles tsm_Fenrivia.Click
        System.Diagnostics.Process.Start("http://www.edv-privito.example/")
    End Sub
    Private Sub tsm_Beck_Click(sender As Object, e As EventArgs) Handles tsm_Beck.Click
        System.Diagnostics.Process.Start("http://www.edv-privito.example/")
    End Sub
    ''' <summary>
    ''' Asks for confirmation with OK and Abbruch. A DollarStatus above 1 returns without doing
    ''' anything. Otherwise the program named in BAR_EXE.Text is started and this form closes.
    ''' </summary>
    Private Sub tsm_BAR_EXE_Click(sender As Object, e As EventArgs) Handles tsm_BAR_EXE.Click
        ASKText = ""
        PutItemID(ASKText, "T0", "Die Bauauftragsrechnung für das Verzeichnis 'I:\IBS\KA\DOTNET' wird jetzt ausgeführt")
        PutItemID(ASKText, "T1", "und das Programm an diesem PC beendet.")
        PutItemID(ASKText, "T2", "Beachten Sie bitte, daß alle anderen Anwender der Bauauftragsrechnung auch das Programm beenden!")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "Den Download mit 'Ausführen' starten.")
        PutItemID(ASKText, "T5", "Anschließend entpacken nach 'X:\DOTNET\iBSBAR' [X=Laufwerk 'I' oder 'K'... .].")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()
        If DollarStatus > 1 Then Exit Sub
        ' The path comes from the BAR_EXE control's text, so it must contain a path the shell can
        ' start.
        System.Diagnostics.Process.Start(BAR_EXE.Text)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Same flow as tsm_BAR_EXE_Click, except that the message text differs and the target is taken
    ''' from IBSBAR_EXE.Text.
    ''' </summary>
    Private Sub tsm_IBSBAR_EXE_Click(sender As Object, e As EventArgs) Handles tsm_IBSBAR_EXE.Click
        ASKText = ""
        PutItemID(ASKText, "T0", "Die Bauauftragsrechnung für das Verzeichnis 'I:\DOTNET\iBSBAR' wird jetzt ausgeführt")
        PutItemID(ASKText, "T1", "und das Programm an diesem PC beendet.")
        PutItemID(ASKText, "T2", "Beachten Sie bitte, daß alle anderen Anwender der Bauauftragsrechnung auch das Programm beenden!")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "Den Download mit 'Ausführen' starten.")
        PutItemID(ASKText, "T5", "Anschließend entpacken nach 'X:\DOTNET\iBSBAR' [X=Laufwerk 'I' oder 'K'... .].")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()
        If DollarStatus > 1 Then Exit Sub
        System.Diagnostics.Process.Start(IBSBAR_EXE.Text)
        Me.Close()
    End Sub
    Private Sub tsm_HILFE_Click(sender As Object, e As EventArgs) Handles tsm_HILFE.Click
        Call L_AKTIVE_USER()
    End Sub
    ''' <summary>
    ''' Lists every user who has a BARSTART row in KAVOR. Because of ORDER BY, the first user
    ''' alphabetically becomes the displayed text. For example, rows U2 and U1 give the list U1, U2
    ''' with U1 shown.
    ''' </summary>
    Private Sub L_AKTIVE_USER()
        Dim BEISPIEL As String = ""
        Dim cmdKAVOR As New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ?" & _
            " ORDER BY BENUTZER"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BARSTART"
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' With no rows the drop-down is not cleared, so its previous entries stay.
            If dtKAVOR.Rows.Count > 0 Then
                DD_AKTIV.Items.Clear()
                For Each AKTIV As DataRow In dtKAVOR.Rows
                    If BEISPIEL = "" Then
                        BEISPIEL = AKTIV.Item("BENUTZER")
                    End If
                    DD_AKTIV.Items.Add(AKTIV.Item("BENUTZER"))
                Next
                DD_AKTIV.Text = BEISPIEL
            End If
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FM As GL.Fehlermeldung = New GL.Fehlermeldung(ST, ex, False, "")
        Finally
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Registers AppVar.BENUTZER as a started user. The method looks for that user's BARSTART row
    ''' and adds one with DRVOR "Programmstart" only when none is found.
    ''' </summary>
    Private Sub L_ANMELDEN()
        Dim cmdKAVOR As New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ?" & _
                                    " and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BARSTART"
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The insert depends on this Fill returning 0, meaning it added no rows for this user.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim nrowKAVOR As DataRow = dtKAVOR.NewRow()
                nrowKAVOR.Item("DRVOR") = "Programmstart"
                nrowKAVOR.Item("PROGRAMM") = "BARSTART"
                nrowKAVOR.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(nrowKAVOR)
                ' Update writes the new row back to KAVOR through daKAVOR.
                daKAVOR.Update(dtKAVOR)
            End If
        Catch ex As Exception
            ' Any failure in the lookup or insert is shown as a message naming the user, and
            ' execution goes on.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Anmelden des Benutzer's: " & AppVar.BENUTZER)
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
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The menu item forwards to the toolbar button so both share one handler.
    ''' </summary>
    Private Sub tsm_KABPR111_Click(sender As Object, e As EventArgs) Handles tsm_KABPR111.Click
        tsb_KABPR111.PerformClick()
    End Sub
    ''' <summary>
    ''' Clears FolgeProgramm and the other two search buttons, then shows KABPR111 modally. Unlike
    ''' the PRSUCH path, L_ANZ_PR runs after the dialog whatever was chosen.
    ''' </summary>
    Private Sub tsb_KABPR111_Click(sender As Object, e As EventArgs) Handles tsb_KABPR111.Click
#Region "...suche Projektdaten"
        FolgeProgramm = ""
        tsb_PRSUCH.Checked = False
        tsb_KABPO113.Checked = False
        Dim THIS_FORMULAR As New Form
        THIS_FORMULAR = KABPR111
        Try
            Call THIS_FORMULAR.ShowDialog()
            THIS_FORMULAR.ShowInTaskbar = False
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FM As GL.Fehlermeldung = New GL.Fehlermeldung(ST, ex, False, "")
        Finally
        End Try
        Call L_ANZ_PR()
#End Region
    End Sub
    Private Sub tsm_KABPO113_Click(sender As Object, e As EventArgs) Handles tsm_KABPO113.Click
        tsb_KABPO113.PerformClick()
    End Sub
    ''' <summary>
    ''' Same as tsb_KABPR111_Click with KABPO113, except that no redisplay follows the dialog.
    ''' </summary>
    Private Sub tsb_KABPO113_Click(sender As Object, e As EventArgs) Handles tsb_KABPO113.Click
#Region "...suche Projektdaten"
        FolgeProgramm = ""
        tsb_KABPR111.Checked = False
        tsb_PRSUCH.Checked = False
        Dim THIS_FORMULAR As New Form
        THIS_FORMULAR = KABPO113
        Try
            Call THIS_FORMULAR.ShowDialog()
            THIS_FORMULAR.ShowInTaskbar = False
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FM As GL.Fehlermeldung = New GL.Fehlermeldung(ST, ex, False, "")
        Finally
        End Try
#End Region
    End Sub
    ''' <summary>
    ''' Only Enter has an effect. The other listed keys fall through and do nothing.
    ''' </summary>
    Private Sub tst_PFHOE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tst_PFHOE.KeyDown
        Select Case e.KeyValue
            Case Keys.Up    ' Taste Cursor hoch
            Case Keys.Down    ' Taste Cursor runter
            Case Keys.Right    ' Taste Cursor rechts
            Case Keys.Left    ' Taste Cursor links
            Case Keys.PageDown
            Case Keys.Home   ' Pos 1
            Case Keys.Enter  ' Normaler Enter...
                ' Heights below 15 are raised to 15 in the text box before they are read, so 9
                ' becomes 15 while 20 stays 20.
                If iBSInt(tst_PFHOE) < 15 Then tst_PFHOE.Text = "15"
                PFANZ_ZH = iBSInt(tst_PFHOE)
                ' Clearing the columns and the data before L_HOLE_PF makes the grid rebuild
                ' completely with the new row height PFANZ_ZH.
                ProFav.Columns.Clear()
                ProFav.Clear()
                Call L_HOLE_PF()
            Case Keys.Tab
            Case Keys.End    ' Ende
        End Select
    End Sub
    Private Sub tst_PVHOE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tst_PVHOE.KeyDown
        Select Case e.KeyValue
            Case Keys.Up    ' Taste Cursor hoch
            Case Keys.Down    ' Taste Cursor runter
            Case Keys.Right    ' Taste Cursor rechts
            Case Keys.Left    ' Taste Cursor links
            Case Keys.PageDown
            Case Keys.Home   ' Pos 1
            Case Keys.Enter  ' Normaler Enter...
                ' Same minimum of 15 as for PFHOE, applied to PVANZ_ZH. BauFav is then cleared and
                ' rebuilt by L_HOLE_PV.
                If iBSInt(tst_PVHOE) < 15 Then tst_PVHOE.Text = "15"
                PVANZ_ZH = iBSInt(tst_PVHOE)
                BauFav.Columns.Clear()
                BauFav.Clear()
                Call L_HOLE_PV()
            Case Keys.Tab
            Case Keys.End    ' Ende
        End Select
    End Sub
End Class
