' Runs a form for one project that extends its caption from the project's KABPRO record and keeps
' per-user settings in a single KAVOR row keyed by program name and user. L_HOLE_VG reads that
' row, creating it with defaults on the first call, and applies window size and position, splitter
' distances, row height and menu check marks. L_SETZE_VG writes the same keys back from the
' current state, both when the form closes and when the normal view is restored. Function keys and
' menu items switch between two levels held in ebene, save, delete or close the form. The Grad
' menu items act as a group: selecting one unchecks the other four and reloads data through
' L_HOLE_KT.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win

Partial Class KABKT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vordefinition"
    ' #################### ###########
    ' ##### VORDEFINITION ############
    ' #################### ###########

    Dim Me_Text As String = "Projektkostenträger [23.10.2022]"

    ' AppVariable
    ' ===========
    Dim AppVar As New AppVariable

    ' AppFarben
    ' =========
    Dim AppFarbe As New AppFarben

    ' OdbcConnection
    ' ==============
    Dim cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Both connections are closed in KABKT111_FormClosed only after L_SETZE_VG has run, because
    ''' that save still reads and writes KAVOR through cnnPGMKAIBS.
    ''' </summary>
    Dim cnnPGMKAIBS As New OdbcConnection

    ' OdbcDataAdapter
    ' ===============
    Dim daKAVOR As New OdbcDataAdapter
    Dim daGLSL_UST As New OdbcDataAdapter
    Dim daFISTAMM As New OdbcDataAdapter
    Dim daGLZB As New OdbcDataAdapter
    Dim daKASFIT As New OdbcDataAdapter
    Dim daKABPRO As New OdbcDataAdapter
    Dim daKABKTR As New OdbcDataAdapter
    Dim daFIPERS As New OdbcDataAdapter
    Dim daFIBANK As New OdbcDataAdapter

    ' DataTable
    ' =========
    Dim dtKAVOR As New DataTable
    Dim dtGLSL_UST As New DataTable
    Dim dtFISTAMM As New DataTable
    Dim dtGLZB As New DataTable
    Dim dtKASFIT As New DataTable
    Dim dtKABPRO As New DataTable
    Dim dtKABKTR As New DataTable
    Dim dtFIPERS As New DataTable
    Dim dtFIBANK As New DataTable


    ' OdbcCommandBuilder
    ' ==================
    Dim cbKABPRO As New OdbcCommandBuilder
    Dim cbKABKTR As New OdbcCommandBuilder

    ' alle anderen Variablen
    ' ======================
    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' While True, tsm_NORM_Click returns at once; L_HOLE_VG sets it False only around its own
    ''' tsm_NORM.PerformClick call, so the reset can run there.
    ''' </summary>
    Dim StartMerker As Boolean = True
    ''' <summary>
    ''' Level 1 or 2: F7 on level 2 returns to level 1 and on level 1 closes the form, while F8
    ''' always ends on level 1.
    ''' </summary>
    Dim ebene As Integer = 1
    Dim nicht_da_pr As Boolean = True
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim loe_projekt As String = ""
    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0
    Dim hits_ba As Integer = 0
    Dim ADNR As Integer = 0
    Dim DSPL As Rectangle ' Displaygröße
    ''' <summary>
    ''' Window position read from the KAVOR keys X_POS and Y_POS; L_HOLE_VG replaces a stored 0 by
    ''' 375 and 129, and tsm_NORM_Click sets both back to 0.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    Dim rsplitter As Integer = 0
    ''' <summary>
    ''' Grid row height read from the PAANZ_ZH key; L_HOLE_VG falls back to 25 when it reads 0, and
    ''' L_SETZE_VG stores the height of the active KTANZ row.
    ''' </summary>
    Dim paanz_zh As Integer = 25 ' Vorgabe Zeilenhöhe
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Loads the KABPRO row for firm PR_FIRMA and project number PROJEKT_AKT and appends its
    ''' trimmed NUMMER and KUBEZ1 to the caption, each after " · ". With no matching row, or after a
    ''' failure reported through Fehlermeldung, the caption stays unchanged; those Exit Sub calls
    ''' still pass through Finally, which disposes the command.
    ''' </summary>
    Private Sub L_HOLE_PR()
        ' #################################
        ' ##### PRODUKT-STAMMDATEN HOLEN ##
        ' #################################

        ' ################
        ' ##### ODBCTEIL #
        ' ################

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS

            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

            '@FIRMA , @NUMMER
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_AKT

            cmd.CommandType = CommandType.Text

            daKABPRO.SelectCommand = cmd
            ' A fresh table on each call keeps rows from an earlier lookup out of Rows(0) below.
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

            ' The caption code after the Try reads Rows(0), which needs the row this check
            ' guarantees.
            If dtKABPRO.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        ' Knoten-Beschriftung
        Text = Text & " · " & iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim & " · " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim

    End Sub   ' L_HOLE_PR

    ''' <summary>
    ''' Prepares the layout settings of the KTANZ and ZBANZ grids, then applies the stored KAVOR
    ''' settings to the form. Any exception in the database part ends the method silently, and an
    ''' early exit also skips the splitter border styles and the F7, F8 and F12 colours set at the
    ''' end.
    ''' </summary>
    Private Sub L_HOLE_VG()
        ' #########################################
        ' ##### VORGABEN AUS VERGANGENHEIT HOLEN ##
        ' #########################################

        KTANZ.iBSFirma = AppVar.FIRMA
        KTANZ.iBSProgramm = Name

        KTANZ.iBSBenutzer = AppVar.BENUTZER

        ' Both grids use the layout named STANDARD for the same firm, program and user, kept
        ' through the DBIBS connection string.
        KTANZ.iBSLayoutName = "STANDARD"

        KTANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KTANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ZBANZ.iBSFirma = AppVar.FIRMA
        ZBANZ.iBSProgramm = Name

        ZBANZ.iBSBenutzer = AppVar.BENUTZER

        ZBANZ.iBSLayoutName = "STANDARD"

        ZBANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        ZBANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ' ################
        ' ##### ODBCTEIL #
        ' ################

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS

            ' The row is keyed by the form's Name and the current user, so each user has one
            ' settings row per program.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            '@PROGRAMM , @BENUTZER
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete statements from the select above; True
            ' makes the parameters take the source column names, which daKAVOR.Update then uses
            ' for the new or changed row.
            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
            Dim drvor As String = ""
            ' result is the number of rows this fill returned; zero means no settings row exists
            ' yet for this program and user.
            Dim result As Integer = daKAVOR.Fill(dtKAVOR)
            If result = 0 Then
                ' ########################
                ' ##### ERSTER AUFRUF!!! #
                ' ########################
                Dim drNew As DataRow
                drNew = dtKAVOR.NewRow

                ' alles rein, was du willst
                PutItemID(drvor, "tsm_TT", "T")
                PutItemID(drvor, "GRAD", "8")
                PutItemID(drvor, "PAANZ_ZH", "25")
                PutItemID(drvor, "PDF_QUER", "F")
                PutItemID(drvor, "SCHWARZ_WEISS", "F")
                PutItemID(drvor, "EXART_EXCEL", "T")
                PutItemID(drvor, "EXART_PDF", "F")
                PutItemID(drvor, "SPLITTER_VER", "305")
                PutItemID(drvor, "X_POS", "0")
                PutItemID(drvor, "Y_POS", "0")
                PutItemID(drvor, "ME_X", "1010")
                PutItemID(drvor, "ME_Y", "757")
                PutItemID(drvor, "MERKER_MAX", "F")
                drNew.Item("DRVOR") = drvor
                drNew.Item("PROGRAMM") = Name
                drNew.Item("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(drNew)
                ' The new row is inserted at once, so L_SETZE_VG later finds a row at Rows(0).
                daKAVOR.Update(dtKAVOR)

             Else
                ' ABER: Dr. hat natürlich Vorrang!
                drvor = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            '3. Fenstergröße
            '===============
            If iBSStr(GetItemID(drvor, "MERKER_MAX")) = "T" Then
                WindowState = FormWindowState.Maximized
            Else
                ' Fallback size used if reading ME_X or ME_Y throws; values below 200 are replaced
                ' one by one by the first-call defaults, so a stored 150 x 900 becomes 1010 x 900.
                Dim me_x As Integer = 1000
                Dim me_y As Integer = 750
                Try
                    me_x = iBSInt(GetItemID(drvor, "ME_X"))
                    me_y = iBSInt(GetItemID(drvor, "ME_Y"))
                    If me_x < 200 Then me_x = 1010
                    If me_y < 200 Then me_y = 757
                Catch ex As Exception
                    me_x = 1000
                    me_y = 750
                End Try
                X_POS = iBSInt(GetItemID(drvor, "X_POS"))
                Y_POS = iBSInt(GetItemID(drvor, "Y_POS"))
                ' A stored 0 means no saved position, as written on the first call and after
                ' tsm_NORM_Click; a stored 0,0 therefore opens the window at 375,129.
                If X_POS = 0 Then X_POS = 375
                If Y_POS = 0 Then Y_POS = 129

                If X_POS = 0 Then
                    StartPosition = FormStartPosition.CenterScreen
                Else
                    ' SetDesktopBounds places and sizes the window in one step, in desktop
                    ' coordinates.
                    SetDesktopBounds(X_POS, Y_POS, me_x, me_y)
                End If
            End If

            ' #################################################
            ' ##### FENSTER-POSITION NICHT AUF GHOST-SCREEN ####
            ' #################################################
            Dim ScrBA() As Screen
            ' A position beyond the right or bottom edge of every screen counts as off-screen, and
            ' the normal view is forced. Example: with screens of 1920 and 2560 width side by
            ' side, X_POS 2200 lies on the second screen and is kept.
            ScrBA = Screen.AllScreens
            Dim Scr2 As Boolean = False
            Dim bereich As Screen
            Dim scrName As String = ""
            Dim scrWi As Integer
            Dim scrHe As Integer
            ' Multiple Screens checking
            For Each bereich In ScrBA

                scrName &= bereich.DeviceName
                scrWi = bereich.Bounds.Right
                scrHe = bereich.Bounds.Bottom
                If X_POS <= scrWi And Y_POS <= scrHe Then
                    Scr2 = True
                    Exit For
                End If

            Next

            ' tsm_NORM_Click returns at once while StartMerker is True, so the flag is dropped
            ' just for this call and restored afterwards to re-arm that guard.
            If Scr2 = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' A missing or zero value falls back to 25, the same as the first-call default.
            paanz_zh = iBSInt(GetItemID(drvor, "PAANZ_ZH"))
            If paanz_zh = 0 Then paanz_zh = 25

            '4. Schriftgröße
            '===============
            If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' Only a stored T also applies the font size through L_SCHRIST; an empty or
                    ' other value just leaves the item unchecked.
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            '5. Tausender
            '============
            If iBSStr(GetItemID(drvor, "tsm_TT")) = "" Then
                ' An empty value counts as checked here; of the other flags read below, only
                ' EXART_EXCEL does the same, the rest default to unchecked.
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(drvor, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            '6. Querformat
            '=============
            If iBSStr(GetItemID(drvor, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If


            ' -------------------------------
            ' ##### GRAD DER KONTI FÜR FI ###
            ' -------------------------------
            If iBSStr(GetItemID(drvor, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf iBSStr(GetItemID(drvor, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf iBSStr(GetItemID(drvor, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf iBSStr(GetItemID(drvor, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                ' Any value other than 9 to 12, an empty one included, checks tsm_08; only the
                ' matching item is set here, the other four are not unchecked.
                tsm_08.Checked = True
            End If

            '7. sw
            '=====
            If iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            '8. EXART_EXCEL
            '=====
            If iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            '9. EXART_PDF
            '=====
            If iBSStr(GetItemID(drvor, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            ' ---------------------------------
            ' ##### SPLITTER HORIZONTAL _ZH ###
            ' ---------------------------------
            ' ##### SPLITTER VERTIKAL __ZV ####
            ' ---------------------------------
            Dim splitterV As Integer = 0
            Try
                ' A value of 0 becomes 305; if reading or assigning throws, for example because
                ' the distance does not fit the splitter's size, 305 is set and the method ends,
                ' skipping SPLITTER_HOR, the border styles and the F-key colours.
                splitterV = iBSInt(GetItemID(drvor, "SPLITTER_VER"))
                If splitterV = 0 Then splitterV = 305
                SPLITTER_VER.SplitterDistance = splitterV
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 305
                Exit Sub
            End Try
            Dim splitterH As Integer = 0
            Try
                ' SPLITTER_HOR is not among the first-call defaults; a zero read gives 400, the
                ' same value tsm_NORM_Click sets.
                splitterH = iBSInt(GetItemID(drvor, "SPLITTER_HOR"))
                If splitterH = 0 Then splitterH = 400
                SPLITTER_HOR.SplitterDistance = splitterH
            Catch ex As Exception
                SPLITTER_HOR.SplitterDistance = 400
                Exit Sub
            End Try
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HOR.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            ' Any other failure ends the method without a message, keeping whatever settings were
            ' applied up to that point.
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
        ' Zeitsteuerung
        F7.ForeColor = F7_FARBE_V
        ' The F7, F8 and F12 colours are set only when the block above runs to its end, since each
        ' Exit Sub in it skips them.
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

    End Sub   ' L_HOLE_VG

    ''' <summary>
    ''' Writes the current window, splitter and menu state into the stored settings and updates the
    ''' KAVOR row for this program and user, using the same keys L_HOLE_VG reads. It expects that
    ''' row to exist; with none, Rows(0) throws and the error path shows a dialog instead of saving.
    ''' </summary>
    Private Sub L_SETZE_VG()
        ' ################
        ' ##### ODBCTEIL #
        ' ################
        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim drvor As String = ""
            drvor = dtKAVOR.Rows(0).Item("DRVOR")

            Dim drKAVOR As DataRow = dtKAVOR.Rows(0)


            'Fenstergröße
            '============
            If WindowState = FormWindowState.Maximized Then
                PutItemID(drvor, "MERKER_MAX", "T")
            Else
                PutItemID(drvor, "MERKER_MAX", "F")
            End If
            ' Position and size are stored even while maximized, with MERKER_MAX recording that
            ' state, so the next L_HOLE_VG maximizes and ignores them; a stored 0,0 is read back
            ' as 375,129.
            PutItemID(drvor, "X_POS", Location.X)
            PutItemID(drvor, "Y_POS", Location.Y)
            PutItemID(drvor, "ME_X", Width)
            PutItemID(drvor, "ME_Y", Height)

            'Splitter
            '========
            Dim splitterV As Integer = 0
            ' splitterV is reused for both distances; each value is stored before the variable is
            ' overwritten.
            splitterV = SPLITTER_VER.SplitterDistance
            PutItemID(drvor, "SPLITTER_VER", splitterV)

            splitterV = SPLITTER_HOR.SplitterDistance
            PutItemID(drvor, "SPLITTER_HOR", splitterV)


            'EXCEL
            '=====
            If tsm_EXART_EXCEL.Checked = True Then
                PutItemID(drvor, "EXART_EXCEL", "T")
            Else
                PutItemID(drvor, "EXART_EXCEL", "F")
            End If

            'Schriftgröße
            '=====
            If tsm_SCHRIST.Checked = True Then
                PutItemID(drvor, "tsm_SCHRIST", "T")
            Else
                PutItemID(drvor, "tsm_SCHRIST", "F")
            End If

            'TAUSENDER
            '=========
            If tsm_TT.Checked = True Then
                PutItemID(drvor, "tsm_TT", "T")
            Else
                PutItemID(drvor, "tsm_TT", "F")
            End If

            'SW
            '==
            If tsm_SW.Checked = True Then
                PutItemID(drvor, "SCHWARZ_WEISS", "T")
            Else
                PutItemID(drvor, "SCHWARZ_WEISS", "F")
            End If

            'EXART_PDF
            '=========
            If tsm_EXART_PDF.Checked = True Then
                PutItemID(drvor, "EXART_PDF", "T")
            Else
                PutItemID(drvor, "EXART_PDF", "F")
            End If

            'QUER PDF
            '========
            If tsm_QUER.Checked = True Then
                PutItemID(drvor, "PDF_QUER", "T")
            Else
                PutItemID(drvor, "PDF_QUER", "F")
            End If


            '** GRAD
            '** ====
            If tsm_09.Checked = True Then
                PutItemID(drvor, "GRAD", "9")
            ElseIf tsm_10.Checked = True Then
                PutItemID(drvor, "GRAD", "10")
            ElseIf tsm_11.Checked = True Then
                PutItemID(drvor, "GRAD", "11")
            ElseIf tsm_12.Checked = True Then
                PutItemID(drvor, "GRAD", "12")
            Else
                ' With none of 9 to 12 checked, 8 is stored, matching the fallback in L_HOLE_VG.
                PutItemID(drvor, "GRAD", "8")
            End If

            'ANZAHL ZEILENHöHEN
            '==================
            Try
                ' Throws when KTANZ has no active row; the empty handler then leaves the earlier
                ' PAANZ_ZH value in the settings.
                PutItemID(drvor, "PAANZ_ZH", iBSInt(KTANZ.ActiveRow.Height))
            Catch ex As Exception
            End Try

            'SPSATZ DR. UPDETEN
            '==================
            drKAVOR.Item("DRVOR") = drvor
            drKAVOR.Item("PROGRAMM") = Name
            drKAVOR.Item("BENUTZER") = AppVar.BENUTZER

            ' The edited row goes to the database through the update command built above.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' ASKText is rebuilt from empty with the keys T0 to T5, B0 to B5 and BI before ASK is
            ' called; only T0 carries the message text and only B0 a caption, OK.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Sub   ' L_SETZE_VG

    ''' <summary>
    ''' Flashes F7 for 100 ms, saves the settings, then disposes the form and closes both
    ''' connections; the save has to come first because it still works through cnnPGMKAIBS.
    ''' </summary>
    Private Sub KABKT111_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' #####################
        ' ##### NORMALANSICHT #
        ' #####################
        ' Zeitsteuerung
        F7.BackColor = F7Farbe
        ' Refresh repaints at once so the changed colour is visible during the blocking Sleep on
        ' the UI thread.
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        ' Vorgaben auf die Datei zurückschreiben
        L_SETZE_VG()
        Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub   ' PR.FormClosed

    Private Sub KABKT111_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' ################
        '-##### AKTIV #### ------------------------------------------------------
        ' ################
    End Sub   ' PR.Activated

    Private Sub KABKT111_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
        ' ########################
        ' ##### LAYOUT ANPASSEN ##
        ' ########################
    End Sub   ' PR.Layout

    ''' <summary>
    ''' Puts the cursor in H_NUMMER once the form is first displayed.
    ''' </summary>
    Private Sub XXX_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        H_NUMMER.Focus()
    End Sub   ' XXX_Shown

#Region "Kommandoleiste"
    ' ############################
    ' ##### KOMMANDOLEISTE #######
    ' ############################

    ' ##################
    ' +next cnm218_Rechner.Click
    ' +next cnm218_Editor.Click


    ' ################
    ' ### F Tasten ###
    ' ################
    Private Sub KABKT111_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
    End Sub

    ''' <summary>
    ''' Starts the system calculator as a separate process; the form does not track it further.
    ''' </summary>
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub   ' Rechner_Click

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub   ' Editor_Click


    ' ###############
    ' ##### TASTEN ##
    ' ###############

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        ' Zeitsteuerung
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' On level 2 F7 steps back to level 1 and refreshes through L_SCHALTEN and L_ANZ; on level
        ' 1 it closes the form, which runs KABKT111_FormClosed and so saves the settings.
        If ebene = 2 Then
            ebene = 1
            L_SCHALTEN()
            L_ANZ()
            DollarStatus = 0
            H_NUMMER.Focus()
        Else
            Close()
        End If
    End Sub   ' F7_Click

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        ' Zeitsteuerung
        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        ' F8 keeps its highlight colour while L_SPEICHERN runs and is reset only afterwards; the
        ' form then returns to level 1 whatever the save did.
        L_SPEICHERN()

        ' Zeitsteuerung
        F8.BackColor = F8_FARBE_H

        ebene = 1
        L_SCHALTEN()

        H_NUMMER.Focus()


    End Sub   ' F8.Click

    ''' <summary>
    ''' Closing goes through KABKT111_FormClosed, so the settings are saved on this path too.
    ''' </summary>
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub ' MENU, CALC

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub   ' tsbHardCopy.Click

    ''' <summary>
    ''' Routes through F12 so the toolbar button and the key share L_LOESCHEN.
    ''' </summary>
    Private Sub tsb_LOESCHEN_Click(sender As Object, e As EventArgs) Handles tsb_LOESCHEN.Click
        F12.PerformClick()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub


    ''' <summary>
    ''' Resets the window to 1200 x 800 at the desktop origin with splitters at 305 and 400, then
    ''' saves at once through L_SETZE_VG. With the position then stored as 0,0, the next L_HOLE_VG
    ''' opens the window at 375,129.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then Exit Sub
        X_POS = 0
        Y_POS = 0

        Width = 1200
        Height = 800
        SPLITTER_VER.SplitterDistance = 305
        SPLITTER_HOR.SplitterDistance = 400

        WindowState = FormWindowState.Normal
        SetDesktopBounds(0, 0, Width, Height)
        L_SETZE_VG()
    End Sub   ' NORMALANSICHT

    ''' <summary>
    ''' Passes the new position to iBS_SetStatusText on every move, e.g. X=375 Y=129 after a start
    ''' with a stored 0,0.
    ''' </summary>
    Private Sub KABKT111_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Dim X As Integer = Location.X
        Dim Y As Integer = Location.Y
        iBS_SetStatusText("X=" & X & " Y=" & Y)
        Refresh()
    End Sub

    ''' <summary>
    ''' Sends an action to the KTANZ grid through PerformAction; the two False arguments mean
    ''' neither Shift nor Ctrl counts as held.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        ' ###############################################
        ' Korrektur (Text aus der letzen Zelle kopieren)
        ' ###############################################
        KTANZ.PerformAction(CType(2, UltraWinGrid.UltraGridAction), False, False)

    End Sub   ' F5.Click

    ''' <summary>
    ''' Same call as F5_Click with a different action value.
    ''' </summary>
    Private Sub F6_Click(sender As Object, e As EventArgs) Handles F6.Click
        ' ###############################################
        ' Korrektur
        ' ###############################################
        KTANZ.PerformAction(CType(1, UltraWinGrid.UltraGridAction), False, False)

    End Sub   ' F6.Click

    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click
        ' ############
        ' ### Daten ##
        ' ##  Löschen ##
        ' ############
        L_LOESCHEN()

    End Sub   ' F12_Click


#End Region

#Region "RadioButton"
    ' ######################
    ' ##### RADIOBUTTONS ###
    ' ######################

#Region "Grad --> 9...12..."
    ''' <summary>
    ''' Each Grad item acts like an option button: a click that leaves the clicked item unchecked
    ''' re-checks it and only reopens the menu, so the selection cannot be cleared and nothing is
    ''' reloaded. A click that leaves it checked unchecks the other four and reloads through
    ''' L_HOLE_KT.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        ' ------------------------------
        ' ##### GRAD DER KONTI FÜR FI ###
        ' ------------------------------
        If Not tsm_08.Checked Then
            tsm_08.Checked = True
            ' Reopening both menus keeps the Grad submenu on screen after the click has closed it.
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_KT()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_09 as the selected item.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        ' ------------------------------
        ' ##### GRAD DER KONTI FÜR FI ###
        ' ------------------------------
        If Not tsm_09.Checked Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_KT()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_10 as the selected item.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        ' ------------------------------
        ' ##### GRAD DER KONTI FÜR FI ###
        ' ------------------------------
        If Not tsm_10.Checked Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_KT()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_11 as the selected item.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        ' ------------------------------
        ' ##### GRAD DER KONTI FÜR FI ###
        ' ------------------------------
        If Not tsm_11.Checked Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        L_HOLE_KT()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_12 as the selected item.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        ' ------------------------------
        ' ##### GRAD DER KONTI FÜR FI ###
        ' ------------------------------
        If Not tsm_12.Checked Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_HOLE_KT()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Sets the export caption when the mouse enters the tsm_FUNKTIONEN menu; with neither export
    ''' kind checked, the previous caption stays.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked And tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub
End Class
