' Restores, applies and saves per-user window and menu settings for this form, and handles its
' function keys and toolbar actions. L_HOLE_VG gives MWANZ, ZBANZ, BAANZ, FIANZ, FSANZ, KSANZ and
' BLANZ their shared settings. It then reads the KAVOR row for this program and user over
' cnnPGMKAIBS, creating one with defaults if none exists, and restores size, position, splitter
' and menu flags before reading the project number from KAUSER. L_SETZE_VG writes the current
' state back into that same row. StartMerker links startup to painting: tsm_NORM_Click is blocked
' until the first Paint has focused USTNR, except when L_HOLE_VG clears the flag briefly to pull
' an off-screen window back.
Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid

Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System.Threading
Imports GL

Partial Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Me_Text As String = "Auftragsdaten [20.06.2024]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    Friend WithEvents cnnPGMDBIBS As New OdbcConnection ' PGM + GLOBAL
    ''' <summary>
    ''' Every KAVOR and KAUSER query in this file runs on this connection; FormClosed closes it only
    ''' after L_SETZE_VG has saved the layout.
    ''' </summary>
    Friend WithEvents cnnPGMKAIBS As New OdbcConnection ' Connection für Verkaufsjahr
    ''' <summary>
    ''' The adapter and table are shared by L_SETZE_MT, L_HOLE_VG and L_SETZE_VG. Each of them
    ''' reassigns the select command, refills dtKAVOR and rebuilds the insert, update and delete
    ''' commands before writing back.
    ''' </summary>
    Friend WithEvents daKAVOR As New OdbcDataAdapter
    Friend WithEvents dtKAVOR As New DataTable

    Friend WithEvents daGLFIRMA As New OdbcDataAdapter
    Friend WithEvents dtGLFIRMA As New DataTable
    Friend WithEvents daGLSL_UST As New OdbcDataAdapter
    Friend WithEvents dtGLSL_UST As New DataTable
    Friend WithEvents daGLZB As New OdbcDataAdapter
    Friend WithEvents dtGLZB As New DataTable

    Friend WithEvents daFIBANK As New OdbcDataAdapter
    Friend WithEvents dtFIBANK As New DataTable
    Friend WithEvents daFISTAMM As New OdbcDataAdapter
    Friend WithEvents dtFISTAMM As New DataTable
    Friend WithEvents daFIPERS As New OdbcDataAdapter
    Friend WithEvents dtFIPERS As New DataTable
    Friend WithEvents daFISACH As New OdbcDataAdapter
    Friend WithEvents dtFISACH As New DataTable
    Friend WithEvents daBBKSTK As New OdbcDataAdapter
    Friend WithEvents dtBBKSTK As New DataTable

    Friend WithEvents daKASFIT As New OdbcDataAdapter
    Friend WithEvents dtKASFIT As New DataTable
    Friend WithEvents daKABPRO As New OdbcDataAdapter
    Friend WithEvents dtKABPRO As New DataTable
    Friend WithEvents cbKABPRO As New OdbcCommandBuilder

    Friend WithEvents daKABPRN As New OdbcDataAdapter
    Friend WithEvents dtKABPRN As New DataTable
    Friend WithEvents cbKABPRN As New OdbcCommandBuilder

    Friend WithEvents daKABPRZ As New OdbcDataAdapter
    Friend WithEvents dtKABPRZ As New DataTable
    Friend WithEvents cbKABPRZ As New OdbcCommandBuilder

    Friend WithEvents daKABKOE As New OdbcDataAdapter
    Friend WithEvents dtKABKOE As New DataTable
    Friend WithEvents cbKABKOE As New OdbcCommandBuilder

    Friend WithEvents daBL As New OdbcDataAdapter
    Friend WithEvents dtBL As New DataTable

    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' True from construction until the first Paint. While it is True, tsm_NORM_Click returns at
    ''' once, so layout resets cannot fire during startup unless L_HOLE_VG clears it on purpose.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim ebene As Integer = 1
    Dim nicht_da_pr As Boolean = True   ' wird gestetzt, wenn kein Projekt vorhanden
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim loe_projekt As String = ""
    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0
    Dim hits_ba As Integer = 0
    Dim ADNR As Integer = 0
    ''' <summary>
    ''' Start values that L_HOLE_VG overwrites from the stored settings and that tsm_NORM_Click sets
    ''' to 0 when it resets the window.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    Dim rsplitter As Integer = 0
    Dim RKostenstelle As Integer = 0

    Dim dtBPO As DataTable = New DataTable
    Dim drBPO As DataRow = dtBPO.NewRow

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Stores the five additional texts from the tst_Zusatztext fields in the DRVOR string of the
    ''' KAVOR row. The row is keyed by this program and the fixed user MATEX, so every user reads
    ''' and writes the same row here.
    ''' </summary>
    Private Sub L_SETZE_MT()
        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            '******************************* Grunddaten holen ************************************
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            ' The user key is the constant MATEX rather than AppVar.BENUTZER, unlike L_HOLE_VG and
            ' L_SETZE_VG.
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "MATEX"
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim daKaCB As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = daKaCB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = daKaCB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = daKaCB.GetDeleteCommand(True)

            Dim mdrKAVOR As String = ""
            ' If no KAVOR row exists for this key, Rows(0) throws. The Catch then reports the
            ' error through Fehlermeldung and nothing is saved.
            mdrKAVOR = dtKAVOR.Rows(0)("DRVOR")

            Dim drKAVOR As DataRow
            drKAVOR = dtKAVOR.Rows(0)

            ' LB_Zusatztext hat immer LB_Zusatztext und ist niemals Button
            PutItemID(mdrKAVOR, "LB_Zusatztext_1", tst_Zusatztext_1.Text)
            PutItemID(mdrKAVOR, "LB_Zusatztext_2", tst_Zusatztext_2.Text)
            PutItemID(mdrKAVOR, "LB_Zusatztext_3", tst_Zusatztext_3.Text)
            PutItemID(mdrKAVOR, "LB_Zusatztext_4", tst_Zusatztext_4.Text)
            PutItemID(mdrKAVOR, "LB_Zusatztext_5", tst_Zusatztext_5.Text)
            LB_Zusatztext_1.Text = tst_Zusatztext_1.Text

            drKAVOR("DRVOR") = mdrKAVOR
            drKAVOR("PROGRAMM") = Name
            drKAVOR("BENUTZER") = "MATEX"
            ' Only DRVOR actually changes in this row; PROGRAMM and BENUTZER are rewritten with
            ' the values they were selected by.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            Dim myST As New System.Diagnostics.StackTrace()
            Dim bResult As New Fehlermeldung(myST, ex)
            Exit Sub
        Finally
            If cmdKAVOR IsNot Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs the startup sequence in a fixed order: ANZ control settings, then the KAVOR window
    ''' settings, then the KAUSER project number, then the F7/F8 colours. A failed KAUSER read ends
    ''' the method before the colours are set.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' vars werden aller Forms werden hier initialisiert

        MWANZ.iBSFirma = AppVar.FIRMA
        ' All seven controls get identical company, program, user, layout name, connection string
        ' and layout-management flag; only the target control differs.
        MWANZ.iBSProgramm = Name()
        MWANZ.iBSBenutzer = AppVar.BENUTZER
        MWANZ.iBSLayoutName = "STANDARD"
        MWANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        MWANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ZBANZ.iBSFirma = AppVar.FIRMA
        ZBANZ.iBSProgramm = Name()
        ZBANZ.iBSBenutzer = AppVar.BENUTZER
        ZBANZ.iBSLayoutName = "STANDARD"
        ZBANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        ZBANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        BAANZ.iBSFirma = AppVar.FIRMA
        BAANZ.iBSProgramm = Name()
        BAANZ.iBSBenutzer = AppVar.BENUTZER
        BAANZ.iBSLayoutName = "STANDARD"
        BAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        BAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        FIANZ.iBSFirma = AppVar.FIRMA
        FIANZ.iBSProgramm = Name()
        FIANZ.iBSBenutzer = AppVar.BENUTZER
        FIANZ.iBSLayoutName = "STANDARD"
        FIANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        FIANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        FSANZ.iBSFirma = AppVar.FIRMA
        FSANZ.iBSProgramm = Name()
        FSANZ.iBSBenutzer = AppVar.BENUTZER
        FSANZ.iBSLayoutName = "STANDARD"
        FSANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        FSANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        KSANZ.iBSFirma = AppVar.FIRMA
        KSANZ.iBSProgramm = Name()
        KSANZ.iBSBenutzer = AppVar.BENUTZER
        KSANZ.iBSLayoutName = "STANDARD"
        KSANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KSANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        BLANZ.iBSFirma = AppVar.FIRMA
        BLANZ.iBSProgramm = Name()
        BLANZ.iBSBenutzer = AppVar.BENUTZER
        BLANZ.iBSLayoutName = "STANDARD"
        BLANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        BLANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


        ' ********************** Grunddaten holen ************************************************
        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            '******************************* Grunddaten holen ************************************
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim daProCB As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = daProCB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = daProCB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = daProCB.GetDeleteCommand(True)

            'Vorgaben auslesen....
            Dim szDRVOR As String = ""
            ' The return value of this Fill is the row count used to decide whether a settings row
            ' exists. When it is 0, a row with defaults is built and saved at once, so later calls
            ' to L_SETZE_VG find a row to update.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                '******************* Satz in KAVOR anlegen
                Dim drKAVOR As DataRow = dtKAVOR.NewRow
                ' Defaults for a first start are: tooltip flag on, splitter 250, position 275/129,
                ' size 1180x750, not maximized. tsm_SCHRIST is left unset, which the check below
                ' treats as unchecked.
                PutItemID(szDRVOR, "tsm_TT", "T")
                PutItemID(szDRVOR, "SPLITTER_VER", "250")
                PutItemID(szDRVOR, "X_POS", "275")
                PutItemID(szDRVOR, "Y_POS", "129")
                PutItemID(szDRVOR, "ME_X", "1180")
                PutItemID(szDRVOR, "ME_Y", "750")
                PutItemID(szDRVOR, "MERKER_MAX", "F")
                drKAVOR("DRVOR") = szDRVOR
                drKAVOR("PROGRAMM") = Name()
                drKAVOR("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drKAVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                szDRVOR = dtKAVOR.Rows(0)("DRVOR")
            End If
            ' A maximized form skips all size and position handling, so the stored ME_X, ME_Y,
            ' X_POS and Y_POS values only matter when MERKER_MAX is not T.
            If GL.iBSStr(GetItemID(szDRVOR, "MERKER_MAX")) = "T" Then
                WindowState = FormWindowState.Maximized
            Else
                Dim MY_ME_X As Integer = 1180
                Dim MY_ME_Y As Integer = 750
                Try
                    MY_ME_X = GL.iBSInt(GetItemID(szDRVOR, "ME_X"))
                    MY_ME_Y = GL.iBSInt(GetItemID(szDRVOR, "ME_Y"))
                    ' Sizes below 200 count as invalid. For example, a stored ME_X of 150 becomes
                    ' 1180 and ME_Y of 90 becomes 750; a read that throws also falls back to these
                    ' values.
                    If MY_ME_X < 200 Then MY_ME_X = 1180
                    If MY_ME_Y < 200 Then MY_ME_Y = 750
                Catch ex As Exception
                    MY_ME_X = 1180
                    MY_ME_Y = 750
                End Try

                X_POS = GL.iBSInt(GL.GetItemID(szDRVOR, "X_POS"))
                Y_POS = GL.iBSInt(GL.GetItemID(szDRVOR, "Y_POS"))
                ' A stored position below 10 is replaced. For example, X_POS 0 after a tsm_NORM
                ' reset comes back as 275, and Y_POS 3 comes back as 129.
                If X_POS < 10 Then X_POS = 275
                If Y_POS < 10 Then Y_POS = 129
                If X_POS = 0 Then
                    StartPosition = FormStartPosition.CenterScreen
                Else
                    SetDesktopBounds(X_POS, Y_POS, MY_ME_X, MY_ME_Y)
                End If
            End If

            'Kontrolle ob Koordinaten im sichtbaren Bereich liegen, wenn Rechner runtergefahren oder Auflösung sich ändert...
            Dim allScreens As Screen()
            allScreens = Screen.AllScreens
            Dim bInScreen As Boolean = False
            Dim sMonitor As String = ""
            Dim iMonWi As Integer
            Dim iMonHe As Integer

            ' Only the stored top-left corner is checked. It has to lie within the bounds of at
            ' least one monitor; otherwise the window is marked as off-screen.
            For Each aktScreen As Screen In allScreens
                sMonitor = sMonitor & aktScreen.DeviceName
                iMonWi = aktScreen.Bounds.Width 'Auflösung des Monitors
                iMonHe = aktScreen.Bounds.Height
                If aktScreen.Bounds.Contains(X_POS, Y_POS) Then       'linke obere Ecke des Fensters sichtbar
                    bInScreen = True
                    Exit For
                End If
            Next
            If bInScreen = False Then
                'Window in den sichtbaren Bereich holen...
                StartMerker = False
                Me.tsm_NORM.PerformClick()
                StartMerker = True
            End If
            Dim xVER As Integer = 0
            Try
                xVER = GL.iBSInt(GetItemID(szDRVOR, "SPLITTER_VER"))
                ' A stored distance of 0 is replaced by 360. The default row written above stores
                ' 250, which is used as is.
                If xVER = 0 Then xVER = 360
                SPLITTER_VER.SplitterDistance = xVER
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 360
                ' A failure here falls back to 360; the menu settings, the project number and the
                ' F7/F8 colours are still applied.
            End Try
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

            ' An empty value and any value other than T leave tsm_SCHRIST unchecked. Only T checks
            ' it, and in that case L_SCHRIST is also called.
            If GL.iBSStr(GetItemID(szDRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If GL.iBSStr(GetItemID(szDRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If

            End If

            ' Unlike tsm_SCHRIST, an empty tsm_TT value means checked. Only an explicit non-T
            ' value, such as the F written by L_SETZE_VG, turns it off.
            If GL.iBSStr(GetItemID(szDRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If GL.iBSStr(GetItemID(szDRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If

            End If

        Catch ex As Exception
            ' Any error while reading the settings is reported; the project number lookup and the
            ' F7/F8 colours still follow.
            Dim myST As New System.Diagnostics.StackTrace()
            Dim bResult As New Fehlermeldung(myST, ex)
        Finally
            If cmdKAVOR IsNot Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try

        ' ********************** Projektnummer holen ************************************************
        Dim cmdKAUSER As New OdbcCommand
        Try
            cmdKAUSER.Connection = cnnPGMKAIBS
            cmdKAUSER.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
            cmdKAUSER.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAUSER.CommandType = CommandType.Text
            daKAUSER.SelectCommand = cmdKAUSER
            daKAUSER.Fill(dtKAUSER)
            ' PROJEKT_NR comes from the first KAUSER row for the user, trimmed. With no row,
            ' Rows(0) throws, the error is reported and Exit Sub skips the F7/F8 colours below.
            PROJEKT_NR = GL.iBSStr(dtKAUSER.Rows(0)("PROJEKT")).Trim
            Dim daKAUSERCB As New OdbcCommandBuilder(daKAUSER)
            daKAUSER.InsertCommand = daKAUSERCB.GetInsertCommand(True)
            daKAUSER.UpdateCommand = daKAUSERCB.GetUpdateCommand(True)
            daKAUSER.DeleteCommand = daKAUSERCB.GetDeleteCommand(True)
        Catch ex As Exception
            Dim myST As New System.Diagnostics.StackTrace()
            Dim bResult As New Fehlermeldung(myST, ex)
            Exit Sub
        Finally
            If cmdKAUSER IsNot Nothing Then
                cmdKAUSER.Dispose()
            End If
        End Try

        ' These colours are only reached when both the settings read and the project number read
        ' got past their Exit Sub paths.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

    End Sub

    ''' <summary>
    ''' Writes the current window state, position, size, splitter distance and menu flags into the
    ''' DRVOR string of the user's KAVOR row. It depends on that row already existing, which
    ''' L_HOLE_VG ensures on first start.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            '******************************* Grunddaten holen ************************************
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim daKACB As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = daKACB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = daKACB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = daKACB.GetDeleteCommand(True)
            Dim mdrKAVOR As String = ""
            mdrKAVOR = dtKAVOR.Rows(0)("DRVOR")

            Dim drKAVOR As DataRow = dtKAVOR.Rows(0)

            ' Position and size are stored even when the form is maximized. On the next start,
            ' MERKER_MAX = T makes L_HOLE_VG ignore them.
            If WindowState = FormWindowState.Maximized Then
                PutItemID(mdrKAVOR, "MERKER_MAX", "T")
            Else
                PutItemID(mdrKAVOR, "MERKER_MAX", "F")
            End If
            ' Raw coordinates are stored as they are. For example, after a tsm_NORM reset, X_POS 0
            ' is saved and then turned into 275 on the next start because it is below 10.
            PutItemID(mdrKAVOR, "X_POS", Location.X)
            PutItemID(mdrKAVOR, "Y_POS", Location.Y)
            PutItemID(mdrKAVOR, "ME_X", Width)
            PutItemID(mdrKAVOR, "ME_Y", Height)
            Dim xVER As Integer = 0
            xVER = SPLITTER_VER.SplitterDistance
            PutItemID(mdrKAVOR, "SPLITTER_VER", CStr(xVER))

            If tsm_SCHRIST.Checked = True Then
                PutItemID(mdrKAVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(mdrKAVOR, "tsm_SCHRIST", "F")
            End If

            If tsm_TT.Checked = True Then
                PutItemID(mdrKAVOR, "tsm_TT", "T")
            Else
                PutItemID(mdrKAVOR, "tsm_TT", "F")
            End If

            drKAVOR("DRVOR") = mdrKAVOR
            drKAVOR("PROGRAMM") = Name
            drKAVOR("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' Any failure, including a missing KAVOR row at Rows(0), is shown to the user through
            ' ASK with one text line and a single OK button instead of Fehlermeldung.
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
            If cmdKAVOR IsNot Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Flashes F7 for 100 ms, then saves the layout through L_SETZE_VG. The save must come before
    ''' the connections are closed, because it queries and updates KAVOR on cnnPGMKAIBS.
    ''' </summary>
    Private Sub KABAD111_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        L_SETZE_VG()
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub

    Private Sub KABAD111_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub KABAD111_Layout(sender As Object, e As LayoutEventArgs) Handles MyBase.Layout

    End Sub

    Private Sub KABAD111_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

        ' Runs only on the first Paint: it clears StartMerker so tsm_NORM resets become possible
        ' from then on, and puts the focus on USTNR.
        If StartMerker = True Then
            StartMerker = False
            USTNR.Focus()

        End If
    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        ' Shows the pressed colour for 100 ms before restoring it; Close then raises FormClosed,
        ' which saves the settings.
        F7.BackColor = F7Farbe
        Me.Refresh()
        Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Close()
    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Me.Refresh()
        Thread.Sleep(100)
        Dim fehlText As String = ""
        ' The cost centre and customer number are checked only when CB_KZ_SOLL_BEBU is checked.
        ' For example, KOSTENSTELLE 0 with KDNR 4711 gives the cost-centre-only message, and both
        ' at 0 gives the combined message.
        If CB_KZ_SOLL_BEBU.Checked Then
            If KOSTENSTELLE.Value = 0 And KDNR.Value = 0 Then
                fehlText = "es fehlt die Kostenstelle und die Kundennummer!"
            ElseIf KOSTENSTELLE.Value = 0 Then
                fehlText = "es fehlt die Kostenstelle!"
            ElseIf KDNR.Value = 0 Then
                fehlText = "es fehlt die Kundennummer!"
            End If
        End If
        If fehlText <> "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben die Übergabe an das Controlling aktiviert, aber")
            PutItemID(ASKText, "T1", fehlText)
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            ' DollarStatus is reset before ASK and read afterwards to decide whether to continue.
            DollarStatus = 0
            ASK()
            ' When DollarStatus is above 1, the focus goes to the first missing field
            ' (KOSTENSTELLE if both are missing) and saving is skipped. Any other result goes on
            ' to L_SPEICHERN even though values are missing.
            If DollarStatus > 1 Then
                If KOSTENSTELLE.Value = 0 And KDNR.Value = 0 Then
                    KOSTENSTELLE.Focus()
                ElseIf KOSTENSTELLE.Value = 0 Then
                    KOSTENSTELLE.Focus()
                ElseIf KDNR.Value = 0 Then
                    KDNR.Focus()
                End If
                F8.BackColor = F8_FARBE_H
                Exit Sub
            End If
        End If
        L_SPEICHERN()
        F8.BackColor = F8_FARBE_H
    End Sub

    Private Sub tsmiMaskeBeenden_Click(sender As Object, e As EventArgs)
        Close()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        GL.HardCopy(Me)
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        ' Blocked until the first Paint unless L_HOLE_VG has cleared StartMerker to recover an
        ' off-screen window.
        If StartMerker = True Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Width = 1300
        Height = 750
        SPLITTER_VER.SplitterDistance = F2.Width
        WindowState = FormWindowState.Normal
        ' The form is moved to 0/0 at 1300x750 and the result is saved immediately. Because 0 is
        ' below 10, the next start restores the position as 275/129.
        SetDesktopBounds(X_POS, Y_POS, Width, Height)
        L_SETZE_VG()
    End Sub

    Private Sub B_Excel_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub KABAD111_LocationChanged(sender As Object, e As EventArgs) Handles MyBase.LocationChanged
        ' Every move shows the new top-left corner in the status text, for example X=275 Y=129.
        Dim posX As Integer = Location.X
        Dim posY As Integer = Location.Y
        iBS_SetStatusText("X=" & posX & " Y=" & posY)
        Me.Refresh()
    End Sub

End Class
