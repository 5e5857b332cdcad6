' The form imports GAEB files and keeps its option settings per program name and user in the KAVOR
' table. F5 and B_GAEB open a file dialog and pass the chosen path to L_GAEB_EIN. Toggling CB_VB
' or CB_LT runs that import again with the path last held by OFD, but only once DTANZ has rows. On
' closing, L_SETZE_VG writes the state of the menu items, check boxes, window position, size and
' splitter back into the KAVOR row before the connections are closed. The many fields below are
' shared state for the import routines.
Imports System.Data.Odbc
Imports Ionic.Zip
Imports GL

Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' A field initializer runs once when the form is constructed, so a later change of PROJEKT_ANZ
    ''' does not reach this text.
    ''' </summary>
    Dim Me_Text As String = "720 Import GAEB [15.05.2024]" & "[" & PROJEKT_ANZ & "]"

#Region "Variable Übergeben"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    ''' <summary>
    ''' Both connections are closed in KABDT111_FormClosed, and only after L_SETZE_VG has run,
    ''' because that method uses cnnPGMKAIBS.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    Dim cnnPGMKAIBS As New OdbcConnection

    ''' <summary>
    ''' L_SETZE_VG fills dtKAVOR with the row for this form and user, then writes it back through
    ''' this adapter.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable
#End Region

#Region "Datenbankanbindung"

    Dim daGLSL_UST As New OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable

    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim cbKABPRO As New OdbcCommandBuilder

    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim cbKABPOS As New OdbcCommandBuilder

    Dim daOKABPOS As New OdbcDataAdapter
    Dim dtOKABPOS As New DataTable
    Dim cbOKABPOS As New OdbcCommandBuilder

    Dim daKABPON As New OdbcDataAdapter
    Dim dtKABPON As New DataTable
    Dim cbKABPON As New OdbcCommandBuilder

    Dim daKABTL As New OdbcDataAdapter
    Dim dtKABTL As New DataTable
    Dim cbKABTL As New OdbcCommandBuilder

    Dim daKABEKT As New OdbcDataAdapter
    Dim dtKABEKT As New DataTable
    Dim cbKABEKT As New OdbcCommandBuilder


    Dim daKABGOZ As New OdbcDataAdapter
    Dim dtKABGOZ As New DataTable
    Dim cbKABGOZ As New OdbcCommandBuilder


    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow
    Dim nrPROTO As Integer = 0

    Dim dtHT As New DataTable
    Dim drHT As DataRow = dtHT.NewRow
    Dim nrHT As Integer = 0
    Dim HiTe As String = ""
    Dim HTMerker As Boolean = False

    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True

#End Region

    Dim StartMerker As Boolean = True

    ''' <summary>
    ''' Matches the value L_SETZE_VG saves as GAEB90_CODE_PAGE when none of the other code page menu
    ''' items is checked.
    ''' </summary>
    Dim Code_Page As Integer = 437


    Dim nicht_da_pr As Boolean = True
    Dim ueberschreiben As Boolean = False

    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim loe_projekt As String = ""
    Dim nichts_machen As Boolean = False

    Dim HITS As Integer = 0
    Dim hits_ba As Integer = 0
    Dim ADNR As Integer = 0


    Dim GAEB_EIN As New DataTable
    Dim drGAEB_EIN As DataRow = GAEB_EIN.NewRow
    ''' <summary>
    ''' tsm_NORM_Click sets both to 0 before it moves the window to the top left corner.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

#Region "abschreiben von GAEB_virtuell"
    Dim ae_merker As Boolean = False

    Dim v_st5 As String = ""
    Dim v_st4 As String = ""
    Dim v_st3 As String = ""
    Dim v_st2 As String = ""
    Dim v_st1 As String = ""
    Dim v_pos As String = ""
    Dim v_ind As String = ""
    Dim ozneu As String = ""
    Dim ozorg As String = ""
    Dim anz_st As Integer = 0
    Dim l5 As Integer = 0
    Dim l4 As Integer = 0
    Dim l3 As Integer = 0
    Dim l2 As Integer = 0
    Dim l1 As Integer = 0
    Dim lp As Integer = 0
    Dim li As Integer = 0

    Dim oz_s5 As Integer = 0
    Dim oz_s4 As Integer = 0
    Dim oz_s3 As Integer = 0
    Dim oz_s2 As Integer = 0
    Dim oz_s1 As Integer = 0
    Dim oz_po As Integer = 0
    Dim oz_ix As Integer = 0
    Dim oz_s1_org As Integer = 0

    Dim SATZ_EIN As String = ""
    Dim SATZ_ART As String = ""

    Dim GAEB_TYP As String = ""

    Dim GAEB90_10 As String = ""
    Dim GAEB90_10B As String = ""
    Dim GAEB90_10Z As Integer = 0

    Dim GAEB90_20 As String = ""

    Dim GAEB_00 As Boolean = False
    Dim GAEB_21 As Boolean = False
    Dim GAEB_84 As Boolean = False


    Dim aus_st5 As String = ""
    Dim aus_st4 As String = ""
    Dim aus_st3 As String = ""
    Dim aus_st2 As String = ""
    Dim aus_st1 As String = ""
    Dim aus_pos As String = ""
    Dim aus_ind As String = ""
    Dim aus_lvm As String = ""
    Dim aus_dim As String = ""

    Dim aus_pa_ As String = ""
    Dim aus_ep_ As String = ""
    Dim aus_kt_ As String = ""
    Dim aus_lt_ As String = ""
    Dim aus_rtf As String = ""
    Dim OZAktuell As String = ""

#End Region


    Dim sa_00_merker As Boolean = False
    Dim st62_merker As Boolean = False

    Dim lv_menge As Decimal = 0

    Dim vorgabe_ka As String = "2"
    Dim vorgabe_kn As String = "2"

    'Prüfsumme Satzarten gezählt
    Dim PA01 As Integer = 0
    Dim PA02 As Integer = 0
    Dim PA03 As Integer = 0
    Dim PA04 As Integer = 0
    Dim PA05 As Integer = 0
    Dim PA06 As Integer = 0
    Dim PA07 As Integer = 0
    Dim PA08 As Integer = 0
    Dim PA09 As Integer = 0
    Dim PA10 As Integer = 0
    Dim PA11 As Integer = 0
    Dim PA12 As Integer = 0
    Dim PA13_XML As String = ""
    Dim PA13_BAR As Integer = 0
    Dim PA14_XML As String = ""
    Dim PA14_BAR As Integer = 0

    Dim einlesen_aktiv As Boolean = False
    Dim Bieternummer As Integer = 0

    Dim iPaint As Integer = 0

    Dim HTPositionsart As String = ""
    Dim HTPositionsart_Nr As String = ""
    Dim DOZMerker As Boolean = False

    Dim AE_FELD As String = ""

    Dim FehlstufeXML As Boolean = False
    Dim StartXML As Boolean = False
    Dim AnzahlStufen As Integer = 0
    Dim AS5 As String = ""
    Dim AS4 As String = ""
    Dim AS3 As String = ""
    Dim AS2 As String = ""
    Dim AS1 As String = ""

    Public SBX As New System.Text.StringBuilder

#Region "HT90 Test"

    Dim HT_90_T01 As String = ""
    Dim HT_90_M11 As Boolean = False
    Dim HT_90_M12 As Boolean = False

    Dim HT_90_T02 As String = ""
    Dim HT_90_M21 As Boolean = False
    Dim HT_90_M22 As Boolean = False

    Dim HT_90_T03 As String = ""
    Dim HT_90_M31 As Boolean = False
    Dim HT_90_M32 As Boolean = False

#End Region

    Dim NeuenSatzLesen As String = "J"
    Dim IstAuftrag As Boolean = False

    ''' <summary>
    ''' Saves the form's options into the DRVOR column of the KAVOR row selected by PROGRAMM =
    ''' Me.Name and BENUTZER = AppVar.BENUTZER. It starts from the stored DRVOR text and passes it
    ''' to PutItemID once per setting, with a key and a value. Most flags are stored as "T" or "F".
    ''' The row is then saved through the adapter's generated update command. Any exception,
    ''' including a missing row, shows one error message, and nothing is saved.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives the insert, update and delete commands from the SELECT
            ' above, so the select must return the table's key columns for the update to work. The
            ' True argument makes the builder use column names as parameter names.
            Dim cb As New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim v_text As String = ""
            ' Rows(0) throws when no KAVOR row exists yet for this program and user. The Catch
            ' then reports the error, and no options are saved.
            v_text = dtKAVOR.Rows(0).Item("DRVOR")

            Dim dr As DataRow = dtKAVOR.Rows(0)


            ' The maximized state is stored only as a flag, so X_POS, Y_POS, ME_X and ME_Y below
            ' hold whatever bounds the form reports at that moment.
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(v_text, "MERKER_MAX", "T")
            Else
                PutItemID(v_text, "MERKER_MAX", "F")
            End If

            If tsm_SCHRIST.Checked = True Then
                PutItemID(v_text, "tsm_SCHRIST", "T")
            Else
                PutItemID(v_text, "tsm_SCHRIST", "F")
            End If

            If tsm_SA.Checked = True Then
                PutItemID(v_text, "tsm_SA", "T")
            Else
                PutItemID(v_text, "tsm_SA", "F")
            End If

            ' The first checked item in this chain wins, and 437 is the fallback. Example: with
            ' both tsm_CP1252 and tsm_UTF8 checked, "1252" is stored.
            If tsm_CP858.Checked = True Then
                PutItemID(v_text, "GAEB90_CODE_PAGE", "858")
            ElseIf tsm_CP1252.Checked = True Then
                PutItemID(v_text, "GAEB90_CODE_PAGE", "1252")
            ElseIf tsm_UTF7.Checked = True Then
                PutItemID(v_text, "GAEB90_CODE_PAGE", "65000")
            ElseIf tsm_UTF8.Checked = True Then
                PutItemID(v_text, "GAEB90_CODE_PAGE", "65001")
            ElseIf tsm_UTF32.Checked = True Then
                PutItemID(v_text, "GAEB90_CODE_PAGE", "65005")
            Else
                PutItemID(v_text, "GAEB90_CODE_PAGE", "437")
            End If

            ' RTF_CPI is passed to PutItemID only when one of the four boxes is checked. With none
            ' checked, no call is made for that key.
            If CB_RTF_09.Checked = True Then
                PutItemID(v_text, "RTF_CPI", "09")
            ElseIf CB_RTF_10.Checked = True Then
                PutItemID(v_text, "RTF_CPI", "10")
            ElseIf CB_RTF_11.Checked = True Then
                PutItemID(v_text, "RTF_CPI", "11")
            ElseIf CB_RTF_12.Checked = True Then
                PutItemID(v_text, "RTF_CPI", "12")
            End If

            If CB_RTF_COURIER.Checked = True Then
                PutItemID(v_text, "RTF_COURIER", "T")
            Else
                ' Unchecking the Courier option does more than store "F". It also clears AEPZONLY,
                ' AEPZ_NEUE_POSITIONEN and RTF_AKTIV, and KABDT111_Paint reads RTF_AKTIV to decide
                ' whether GB_RTF is shown.
                PutItemID(v_text, "RTF_COURIER", "F")
                AEPZONLY = False
                AEPZ_NEUE_POSITIONEN = False
                RTF_AKTIV = False
            End If

            If CB_84_EPZ.Checked = True Then
                PutItemID(v_text, "CB_84_EPZ", "T")
            Else
                PutItemID(v_text, "CB_84_EPZ", "F")
            End If

            If CB_84_EPF.Checked = True Then
                PutItemID(v_text, "CB_84_EPF", "T")
            Else
                PutItemID(v_text, "CB_84_EPF", "F")
            End If

            If CB_84_TL.Checked = True Then
                PutItemID(v_text, "CB_84_TL", "T")
            Else
                PutItemID(v_text, "CB_84_TL", "F")
            End If

            If CB_84_GOZ.Checked = True Then
                PutItemID(v_text, "CB_84_GOZ", "T")
            Else
                PutItemID(v_text, "CB_84_GOZ", "F")
            End If

            ' The numeric and text controls are stored as CStr of their Value, not as T/F flags.
            PutItemID(v_text, "CB_84_KA", CStr(DD_KA.Value))
            PutItemID(v_text, "CB_KN", CStr(DD_KN.Value))

            PutItemID(v_text, "UE_TEXT", CStr(UE_TEXT.Value))

            If CB_VB.Checked = True Then
                PutItemID(v_text, "CB_VB", "T")
            Else
                PutItemID(v_text, "CB_VB", "F")
            End If

            If CB_LT.Checked = True Then
                PutItemID(v_text, "CB_LT", "T")
            Else
                PutItemID(v_text, "CB_LT", "F")
            End If

            If CB_LT_FO.Checked = True Then
                PutItemID(v_text, "CB_LT_FO", "T")
            Else
                PutItemID(v_text, "CB_LT_FO", "F")
            End If

            If CB_EPZ.Checked = True Then
                PutItemID(v_text, "CB_EPZ", "T")
            Else
                PutItemID(v_text, "CB_EPZ", "F")
            End If

            If CB_EPF.Checked = True Then
                PutItemID(v_text, "CB_EPF", "T")
            Else
                PutItemID(v_text, "CB_EPF", "F")
            End If


            If tsm_HT.Checked = True Then
                PutItemID(v_text, "tsm_HT", "T")
            Else
                PutItemID(v_text, "tsm_HT", "F")
            End If

            If tsm_XML.Checked = True Then
                PutItemID(v_text, "tsm_XML", "T")
            Else
                PutItemID(v_text, "tsm_XML", "F")
            End If

            ' These three items are forced to NEU checked, oSTLBNR checked and ALT unchecked
            ' before saving. The three blocks that follow therefore always store T, F and T,
            ' whatever the user had selected.
            tsm_XML_NEU.Checked = True
            tsm_XML_NEU_oSTLBNR.Checked = True
            tsm_XML_ALT.Checked = False

            If tsm_XML_NEU.Checked = True Then
                PutItemID(v_text, "tsm_XML_NEU", "T")
            Else
                PutItemID(v_text, "tsm_XML_NEU", "F")
            End If

            If tsm_XML_ALT.Checked = True Then
                PutItemID(v_text, "tsm_XML_ALT", "T")
            Else
                PutItemID(v_text, "tsm_XML_ALT", "F")
            End If

            If tsm_XML_NEU_oSTLBNR.Checked = True Then
                PutItemID(v_text, "tsm_XML_NEU_oSTLBNR", "T")
            Else
                PutItemID(v_text, "tsm_XML_NEU_oSTLBNR", "F")
            End If


            If CB_RTF.Checked = True Then
                PutItemID(v_text, "CB_RTF", "T")
            Else
                PutItemID(v_text, "CB_RTF", "F")
            End If

            If tsm_HT90_01.Checked = True Then
                PutItemID(v_text, "tsm_HT90_01", "T")
            Else
                PutItemID(v_text, "tsm_HT90_01", "F")
            End If

            If tsm_HT90_02.Checked = True Then
                PutItemID(v_text, "tsm_HT90_02", "T")
            Else
                PutItemID(v_text, "tsm_HT90_02", "F")
            End If

            If tsm_HT90_03.Checked = True Then
                PutItemID(v_text, "tsm_HT90_03", "T")
            Else
                PutItemID(v_text, "tsm_HT90_03", "F")
            End If

            If CB_GR.Checked = True Then
                PutItemID(v_text, "CB_GR", "T")
            Else
                PutItemID(v_text, "CB_GR", "F")
            End If


            PutItemID(v_text, "X_POS", CStr(Me.Location.X))
            PutItemID(v_text, "Y_POS", CStr(Me.Location.Y))

            PutItemID(v_text, "ME_X", CStr(Me.Width))
            PutItemID(v_text, "ME_Y", CStr(Me.Height))

            ' The initial 370 is overwritten at once by the current splitter distance.
            Dim s_posver As Integer = 370
            s_posver = SPLITTER_VER.SplitterDistance
            PutItemID(v_text, "SPLITTER_VER", CStr(s_posver))

            ' PROGRAMM and BENUTZER are set to the same values the SELECT filtered on, so the row
            ' keeps its identity when updated.
            dr("DRVOR") = v_text
            dr("PROGRAMM") = Me.Name
            dr("BENUTZER") = AppVar.BENUTZER

            ' Sends the changed row back through daKAVOR.UpdateCommand. A row without changes
            ' produces no statement.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            MessageBox.Show("Fehler beim Schreiben der Vorgaben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' cmd is always created at the top of the method, so this check only guards the
            ' Dispose call in Finally.
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' When VerboteneVarianten contains "720", nothing is saved or closed here, and only the menu
    ''' notification at the end can run.
    ''' </summary>
    Private Sub KABDT111_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If VerboteneVarianten.IndexOf("720") >= 0 Then
        Else
            ' F7 is briefly given F7Farbe. The Refresh makes the colour visible during the 100 ms
            ' sleep, and then F7_FARBE_H is set.
            F7.BackColor = F7Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H
            GAEB_EIN.Clear()
            ' Options must be saved before Dispose, because L_SETZE_VG reads the state of the
            ' controls and uses cnnPGMKAIBS. The connections are closed only after saving. A
            ' dialog is disposed by its caller after ShowDialog.
            L_SETZE_VG()
            If Not Me.Modal Then Me.Dispose()
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If

        ' Only a non-modal form reports its end to the menu. A modal instance returns to the code
        ' that called ShowDialog.
        If Not Me.Modal Then
            If AppVar.MENU IsNot Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)

            End If
        End If
    End Sub

    Private Sub KABDT111_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub
    Private Sub KABDT111_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub
    Private Sub KABDT111_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    End Sub
    ''' <summary>
    ''' iPaint counts every paint, but StartMerker lets the rest run only on the first one. That
    ''' first paint resets StartMerker, moves focus to B_GAEB and shows GB_RTF when RTF_AKTIV is
    ''' set.
    ''' </summary>
    Private Sub KABDT111_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        iPaint += 1
        If Not StartMerker Then
            Exit Sub
        End If
        StartMerker = False

        B_GAEB.Focus()

        If RTF_AKTIV = True Then
            GB_RTF.Show()
        End If

    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

#Region "Menüzeile Rechner, Editor, Fernwartung, Beenden"

#Region "Menüzeile Rechner, Editor und Fernwartung"

    Private Sub cnmPOANZ_Rechner_Click(sender As Object, e As EventArgs)
        Process.Start("calc.exe")

    End Sub
    Private Sub cnmPOANZ_Editor_Click(sender As Object, e As EventArgs)
        Process.Start("notepad.exe")

    End Sub

    Private Sub cnmTLANZ_Rechner_Click(sender As Object, e As EventArgs)
        Process.Start("calc.exe")

    End Sub
    Private Sub cnmTLANZ_Editor_Click(sender As Object, e As EventArgs)
        Process.Start("notepad.exe")

    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")

    End Sub
    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' One specific user name starts the remote support program from a local path, and every other
    ''' user starts a different program from a network drive.
    ''' </summary>
    Private Sub tsmFernwartung_Click(sender As Object, e As EventArgs) Handles tsmFernwartung.Click
        If AppVar.BENUTZER = "xy" Then
            Process.Start("c:\bau92\dll\fvw.exe")
        Else
            Process.Start("I:\ibs\ka\dll\fvw_k.exe")
        End If

    End Sub

#End Region
#Region "F5_Import GAEB"
    ''' <summary>
    ''' Clearing FileName before ShowDialog means the dialog never preselects an earlier file.
    ''' Cancel returns without importing, and the *.* filter shows files of any extension.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click

        OFD.Filter = "Alle Dateien(*.*)|*.*"
        OFD.FileName = ""

        If OFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            L_GAEB_EIN(OFD.FileName)
        Else
            Exit Sub
        End If

    End Sub
#End Region
#Region "Maske beenden"

    Private Sub tsmiMaskeBeenden_Click(sender As Object, e As EventArgs) Handles tsmiMaskeBeenden.Click
        Me.Close()

    End Sub
#End Region

#End Region
#Region "Toolstrips Rechner, Editor und Fernwartung"

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

#End Region

#Region "HardCopy"
    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub
#End Region

#Region "Setze VG"
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    ''' <summary>
    ''' Ignored until the first paint has cleared StartMerker. Otherwise it resets the window to
    ''' 1200 x 866 at 0,0 with the splitter at 770, then calls L_SETZE_VG so these values, and
    ''' MERKER_MAX "F", become the stored defaults.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker Then Exit Sub


        X_POS = 0
        Y_POS = 0
        Me.Width = 1200
        Me.Height = 866

        SPLITTER_VER.SplitterDistance = 770
        ' The state is set to Normal before SetDesktopBounds, so the new bounds apply to a
        ' restored window rather than to a maximized one.
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)


        L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' Shows the window's current screen coordinates in the status bar on every move.
    ''' </summary>
    Private Sub KABDT111_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Dim x As Integer = Me.Location.X
        Dim y As Integer = Me.Location.Y

        iBS_SetStatusText("X=" & x & " Y=" & y)
        Me.Refresh()

    End Sub

#End Region

#Region "Fehlerüberprüfung, Buttons und Kontrollkästchen"
    ''' <summary>
    ''' At least one of the five CB_META boxes must be checked before L_META_EIN runs. Otherwise an
    ''' ASK message with a single OK button is set up in ASKText with DollarStatus 0, and the method
    ''' returns without reading anything.
    ''' </summary>
    Private Sub B_META_Click(sender As Object, e As EventArgs) Handles B_META.Click

        If Not CB_META_1.Checked And Not CB_META_2.Checked And Not CB_META_3.Checked And Not CB_META_4.Checked And Not CB_META_5.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Metastufennummer (1,2,3,...) aktiviert!")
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
        L_META_EIN()

    End Sub
    ''' <summary>
    ''' Follows the same path as F5_Click: the chosen file goes to L_GAEB_EIN, and Cancel does
    ''' nothing.
    ''' </summary>
    Private Sub B_GAEB_Click(sender As Object, e As EventArgs) Handles B_GAEB.Click

        Dim P_FORTS As String = ""


        OFD.Filter = "Alle Dateien(*.*)|*.*"
        OFD.FileName = ""


        If OFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            L_GAEB_EIN(OFD.FileName)
        Else
            Exit Sub
        End If

    End Sub
    Private Sub B_GAEB_Enter(sender As Object, e As EventArgs) Handles B_GAEB.Enter
        iBS_SetStatusText("GAEB Datei wählen")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Reruns the import so the changed option takes effect on the data already shown. The rerun
    ''' happens only when DTANZ has at least one row. An exception while checking the rows also
    ''' skips it.
    ''' </summary>
    Private Sub CB_VB_CheckedChanged(sender As Object, e As EventArgs) Handles CB_VB.CheckedChanged

        Try
            If DTANZ.Rows.Count < 1 Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        ' OFD.FileName is still the path of the last file chosen through F5 or B_GAEB, so the same
        ' file is read again.
        L_GAEB_EIN(OFD.FileName)

    End Sub
    ''' <summary>
    ''' Same rule as CB_VB_CheckedChanged: the import is rerun with the last chosen file, but only
    ''' when DTANZ already holds rows.
    ''' </summary>
    Private Sub CB_LT_CheckedChanged(sender As Object, e As EventArgs) Handles CB_LT.CheckedChanged


        Try
            If DTANZ.Rows.Count < 1 Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        L_GAEB_EIN(OFD.FileName)

    End Sub

    ''' <summary>
    ''' Each option box's Enter handler shows its explanation in the status bar and highlights the
    ''' box with FARBE_AKT_H. The matching Leave handler clears the status text and restores the
    ''' grey background.
    ''' </summary>
    Private Sub CB_VB_Enter(sender As Object, e As EventArgs) Handles CB_VB.Enter
        iBS_SetStatusText("Aktiviert: Vorhandene Vorbemerkungen werden eingelesen")
        Me.Refresh()
        Me.CB_VB.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Keyboard order through the options is DTANZ, CB_VB, CB_LT, CB_LT_FO, CB_RTF, CB_EPZ, CB_EPF.
    ''' Up goes back one step, Down and Enter go forward one, and the other listed keys do nothing.
    ''' </summary>
    Private Sub CB_VB_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_VB.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                Me.DTANZ.Focus()

            Case Keys.Down
                Me.CB_LT.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                Me.CB_LT.Focus()

            ' A KeyValue of 127 clicks F7, as it does in every option box here.
            Case 127
                Me.F7.PerformClick()

            Case Keys.End

        End Select

    End Sub
    Private Sub CB_VB_Leave(sender As Object, e As EventArgs) Handles CB_VB.Leave
        iBS_SetStatusText("")

        Me.Refresh()
        ' 240,240,240 at full alpha is the light grey every Leave handler restores, replacing the
        ' FARBE_AKT_H highlight set on Enter.
        Me.CB_VB.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub
    Private Sub CB_LT_Enter(sender As Object, e As EventArgs) Handles CB_LT.Enter
        iBS_SetStatusText("Aktiviert: Vorhandene Langtexte der Positionen und Stufen werden eingelesen")
        Me.Refresh()
        Me.CB_LT.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up goes to CB_VB, and Down or Enter goes to CB_LT_FO.
    ''' </summary>
    Private Sub CB_LT_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_LT.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                Me.CB_VB.Focus()

            Case Keys.Down
                Me.CB_LT_FO.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                Me.CB_LT_FO.Focus()

            Case 127
                Me.F7.PerformClick()
            Case Keys.End

        End Select

    End Sub
    Private Sub CB_LT_Leave(sender As Object, e As EventArgs) Handles CB_LT.Leave
        iBS_SetStatusText("")

        Me.Refresh()
        Me.CB_LT.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub
    Private Sub CB_LT_FO_Enter(sender As Object, e As EventArgs) Handles CB_LT_FO.Enter
        ' The status text explains both states of CB_LT_FO: as a block, each line is joined by a
        ' space, and otherwise each line is read on its own.
        iBS_SetStatusText("Aktiviert: Die Langtexte werden nicht 1:1, sondern als Block eingelesen [durch ein Leerzeichen getrennt]. Nicht aktiviert: Jede Zeile wird einzeln eingelesen.")
        Me.Refresh()
        Me.CB_LT_FO.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up goes to CB_LT, and Down or Enter goes to CB_RTF.
    ''' </summary>
    Private Sub CB_LT_FO_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_LT_FO.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                Me.CB_LT.Focus()

            Case Keys.Down
                Me.CB_RTF.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                Me.CB_RTF.Focus()

            Case 127
                Me.F7.PerformClick()
            Case Keys.End

        End Select

    End Sub
    Private Sub CB_LT_FO_Leave(sender As Object, e As EventArgs) Handles CB_LT_FO.Leave
        iBS_SetStatusText("")

        Me.Refresh()
        Me.CB_LT_FO.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub
    Private Sub CB_RTF_Enter(sender As Object, e As EventArgs) Handles CB_RTF.Enter
        iBS_SetStatusText("Aktiviert: Die RTF Langtexte werden deformatiert.")
        Me.Refresh()
        Me.CB_RTF.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up goes to CB_LT_FO, and Down or Enter goes to CB_EPZ.
    ''' </summary>
    Private Sub CB_RTF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_RTF.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                Me.CB_LT_FO.Focus()

            Case Keys.Down
                Me.CB_EPZ.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                Me.CB_EPZ.Focus()

            Case 127
                Me.F7.PerformClick()
            Case Keys.End

        End Select

    End Sub
    Private Sub CB_RTF_Leave(sender As Object, e As EventArgs) Handles CB_RTF.Leave
        iBS_SetStatusText("")

        Me.Refresh()
        Me.CB_RTF.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_EPZ_Enter(sender As Object, e As EventArgs) Handles CB_EPZ.Enter
        iBS_SetStatusText("Aktiviert: Vorhandene EP's werden in den 'Ziel-EP' [=Festpreis] eingelesen")
        Me.Refresh()
        Me.CB_EPZ.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up goes to CB_RTF, and Down or Enter goes to CB_EPF, the last box in the chain.
    ''' </summary>
    Private Sub CB_EPZ_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EPZ.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                Me.CB_RTF.Focus()

            Case Keys.Down
                Me.CB_EPF.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                Me.CB_EPF.Focus()

            Case 127
                Me.F7.PerformClick()
            Case Keys.End

        End Select

    End Sub
    Private Sub CB_EPZ_Leave(sender As Object, e As EventArgs) Handles CB_EPZ.Leave
        iBS_SetStatusText("")

        Me.Refresh()
        Me.CB_EPZ.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    ''' <summary>
    ''' CB_EPF is saved by L_SETZE_VG under the key "CB_EPF". The other option for existing unit
    ''' prices, CB_EPZ, is saved separately, so both can be on at once.
    ''' </summary>
    Private Sub CB_EPF_Enter(sender As Object, e As EventArgs) Handles CB_EPF.Enter
        iBS_SetStatusText("Aktiviert: Vorhandene EP's werden in den 'EP Faktura' [-->Rechnungsschreibung] eingelesen")
        Me.Refresh()
        Me.CB_EPF.BackColor = FARBE_AKT_H
    End Sub

#End Region

End Class
